' Runs a scripted browsing session from a hidden tray form, where each step is one of a set of
' text commands. On load it fetches a step list into the helper browser WebBrowser2, splits it
' into three parallel string arrays, and fills the form's settings. A start button copies those
' arrays into the running set and enables Timer1. Each tick runs one step through step_action,
' unless a click wait, a sleep or a stop request holds it back. Page loads are awaited by pumping
' messages until a DocumentCompleted handler refreshes the shared gGetHtmlTime timestamp, or 60
' seconds pass.
Imports System.Runtime.InteropServices
Public Class Form1
    ''' <summary>
    ''' The option value passed in PutUserAgent is the urlmon session option for the user agent
    ''' string, so the call changes the agent that WebBrowser controls in this process send.
    ''' </summary>
    <DllImport("urlmon", CharSet:=CharSet.Ansi, SetLastError:=True, _
                  ExactSpelling:=True)> _
          Private Shared Sub UrlMkSetSessionOption(ByVal dwOption As Integer, _
                     <MarshalAs(UnmanagedType.VBByRefStr)> ByRef pBuffer As String, _
                     ByVal dwBufferLength As Integer, ByVal dwReserved As Integer)
    End Sub
    ''' <summary>
    ''' Set to Now by both DocumentCompleted handlers. gSettimer_check waits for this value to
    ''' change, which is how a finished page load is detected.
    ''' </summary>
    Dim gGetHtmlTime As Date = Now
    Dim loOldGetHTMLTime As Date = Now
    Dim loOldGetTime As Object
    Dim gMultiAcc As Boolean = True
    ''' <summary>
    ''' Query suffix built once at startup from the current time in yyyyMMddhhmmss form, where hh is
    ''' a 12-hour hour. It makes each run's step-list URL differ, so a cached copy is not reused.
    ''' </summary>
    Dim gキャッシュ対策時間 = "?dummy=" & Format(Now, "yyyyMMddhhmmss")

    Dim gDefo設定1 As String = _
                "http://steps.example/webtool/mobMixiLink/mobWebAutoA.html" & gキャッシュ対策時間
    Dim gDefoText3 As String = _
                "ウインク♪"
    Dim gDefoText4 As Integer = _
                1000
    Dim gErr_No As Integer
    Dim g選択開始ボタン As String
    Dim g停止flg As Boolean

    Dim g完全停止flg As Boolean
    Dim gaaaaaaaaaaa As Integer
    Public g自動実行中 As Boolean = _
                False

    ''' <summary>
    ''' Running script: the index of the next step and the three columns it reads. gStep_Event fills
    ''' the 1_ set, and lo開始ボタン copies it into this 0_ set.
    ''' </summary>
    Dim gStepNo0_0 As String = 0
    Dim gStepEvent0_1() As String
    Dim gStepEvent0_2() As String
    Dim gStepEvent0_3() As String
    Dim gStepNo1_0 As String = 0
    Dim gStepEvent1_1() As String
    Dim gStepEvent1_2() As String
    Dim gStepEvent1_3() As String
    ''' <summary>
    ''' Row terminator and column separator of the step list. Each row has the form command |
    ''' message | argument&lt;BR&gt; followed by a line feed.
    ''' </summary>
    Dim str区切り文字1 As String = "<BR>" & vbLf
    Dim str区切り文字2 As String = " | "
    Dim stepcount1 As Long = 0
    Dim strBuf_String1 As String = ""
    Dim strDefoURL1 As String = ""
    ''' <summary>
    ''' Click wait: ClickWait sets the flag, Timer1_Tick skips ticks while intAHERFcnt is at most
    ''' intAHERFmax, and WebBrowser1_DocumentCompleted clears it early.
    ''' </summary>
    Dim blnAHERFflg As Boolean = False
    Dim intAHERFcnt As Integer = 0
    Dim intAHERFmax As Integer = 10
    ''' <summary>
    ''' Sleep wait in milliseconds: SLEEP_ and SLEEPA set intWaitMax, and each tick adds
    ''' Timer1.Interval to intWaitCount until the count exceeds the maximum.
    ''' </summary>
    Dim blnWaitFlg As Boolean = False
    Dim intWaitCount As Integer = 0
    Dim intWaitMax As Integer = 0
    ''' <summary>
    ''' 0 runs steps; any other value makes the next tick finish the run with the 処理終了 message.
    ''' </summary>
    Dim intStepMode As Integer = 0
    Dim intModStepMode As Integer = 1

    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    ''' <summary>
    ''' DesApplication checks IsDisposed before calling Dispose, so reaching it again from this
    ''' handler does not dispose the form twice.
    ''' </summary>
    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DesApplication()
    End Sub

    ''' <summary>
    ''' Minimizing hides the form entirely, leaving the tray icon and its menu as the way to show it
    ''' again.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Select Case Me.WindowState
            Case FormWindowState.Normal
            Case FormWindowState.Minimized
                Me.Visible = False
            Case FormWindowState.Maximized
        End Select
    End Sub

    ''' <summary>
    ''' Hiding the tray icon first stops it staying in the notification area after the process
    ''' exits.
    ''' </summary>
    Private Sub DesApplication()
        NotifyIcon1.Visible = False
        If Not Me.IsDisposed Then Me.Dispose()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' gErr_No marks how far loading got, so the error box shows which stage failed. The step list
    ''' must be parsed before the start buttons are used, because lo開始ボタン copies gStepEvent1_* into
    ''' the running arrays.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error GoTo L0
        Me.Hide()
        gErr_No = 0


        initForm()
        gErr_No = 1
        WebBrowser_GetUrl(WebBrowser2, gDefo設定1)
        '一括表示の読み込み
        gStep_Event(gStepEvent1_1, gStepEvent1_2, gStepEvent1_3, WebBrowser2.DocumentText)
        gErr_No = 2
        ToolStripStatusLabel1.Text = gAlert
        gErr_No = 3
        Panel1.Enabled = True
        MenuStrip1.Enabled = True

        gErr_No = 4
        ' Implicit conversion of the text set by initForm, 1000 by default, to the tick length in
        ' milliseconds. The same value is the unit for sleep counting in Timer1_Tick.
        Timer1.Interval = TextBox4.Text
        stepcount1 = 0
        strBuf_String1 = ""
        loPutメッセージバー("")
        blnAHERFflg = False
        intAHERFcnt = 0
        intAHERFmax = 10
        blnWaitFlg = False
        intWaitCount = 0
        intWaitMax = 0
        gErr_No = 5
        lo簡単設定_選択()

        g停止flg = False
        gWebCreateIe(False)
        Exit Sub
L0:     MsgBox("エラーNo" & gErr_No & ":" & Err.Description, , "実行エラー")
    End Sub

    ''' <summary>
    ''' The default agent string identifies the browser as a mobile Safari. The call affects later
    ''' requests made by the process.
    ''' </summary>
    Private Sub PutUserAgent(Optional ByVal userAgent As String = _
                "Mozilla/5.0 (iPhone; U; CPU iPhone OS 2_0_1 like Mac OS X; ja-jp) AppleWebKit/525.18.1 (KHTML, like Gecko) Version/3.1.1 Mobile/5B108 Safari/525.20")
        UrlMkSetSessionOption(&H10000001, userAgent, userAgent.Length, 0)
    End Sub


    '読み込み待ち一般読込
    Private Sub WebBrowser_GetUrl(ByVal objBufObject As Object, ByVal strUrlstring As String)
        gSettimer_Stert()
        If IsNothing(objBufObject.url) = False Then
            If objBufObject.Url.AbsoluteUri = strUrlstring Then
                objBufObject.Navigate(strUrlstring)
            Else
                objBufObject.Navigate(strUrlstring)
            End If
        Else
            objBufObject.Navigate(strUrlstring)
        End If
        Do While objBufObject.ReadyState() <> WebBrowserReadyState.Complete OrElse objBufObject.IsBusy
            Application.DoEvents()
        Loop
        gSettimer_check()
    End Sub

    '読み込み待ち一般読込
    Private Function gMulti_WebBrowser_GetUrl(ByVal objBufObject As Object, ByVal strUrlstring As String) As Boolean
        ' Any error during the load makes the function return False instead of raising. The
        ' objBufObject argument is not used: the page is always loaded into WebBrowser1.
        On Error GoTo L0
        gMulti_WebBrowser_GetUrl = True
        Application.DoEvents()
        WebBrowser_GetUrl(WebBrowser1, strUrlstring)
        Application.DoEvents()
        Exit Function
L0:
        gMulti_WebBrowser_GetUrl = False
    End Function
    '読み込み待ち読み込み「無視」（こっちはいらない）
    Private Function gMulti_WebBrowser_GetReadyState(ByVal objBufObject As Object, ByVal strUrlstring As String, ByVal loGetHtmlTime As Date) As Boolean
        ' Returns True and navigates again when the browser is still busy, or when more than 10
        ' seconds have passed since loGetHtmlTime. Otherwise it returns False and does nothing.
        gMulti_WebBrowser_GetReadyState = False
        Dim loBusy As Boolean = (objBufObject.ReadyState <> WebBrowserReadyState.Complete OrElse objBufObject.IsBusy)

        If Not loBusy AndAlso DateAdd(DateInterval.Second, 10, loGetHtmlTime) >= Now Then
        Else
            objBufObject.Navigate(strUrlstring)
            gMulti_WebBrowser_GetReadyState = True
        End If
    End Function

    ''' <summary>
    ''' Splits the step list into three arrays of equal length, one entry per row. Searches run on
    ''' an upper-cased copy so a lowercase &lt;br&gt; also ends a row, while positions still index
    ''' the original text. Example: "GOTO__ | x | 3&lt;BR&gt;" plus a line feed gives bufSE1
    ''' "GOTO__", bufSE2 "x" and bufSE3 "3". Every row needs both separators and the terminator. An
    ''' empty input leaves each array with one empty element, which step_action ignores, and the run
    ''' then ends after one tick.
    ''' </summary>
    Private Sub gStep_Event(ByRef bufSE1() As String, ByRef bufSE2() As String, ByRef bufSE3() As String, ByVal strBuf_String As String)
        Dim loLoopStepCount1 As Integer
        bufSE1 = Nothing
        bufSE2 = Nothing
        bufSE3 = Nothing
        ReDim bufSE1(0)
        ReDim bufSE2(0)
        ReDim bufSE3(0)
        Dim loHiTagpos As Integer

        '一括表示の読み込み
        loLoopStepCount1 = 0
        Do Until strBuf_String.Length = 0
            ReDim Preserve bufSE1(loLoopStepCount1)
            ReDim Preserve bufSE2(loLoopStepCount1)
            ReDim Preserve bufSE3(loLoopStepCount1)

            loHiTagpos = InStr(StrConv(strBuf_String, vbUpperCase), str区切り文字2)
            bufSE1(loLoopStepCount1) = Mid(strBuf_String, 1, loHiTagpos - 1)
            ' Mid with a start just past the end returns an empty string, so a list ending exactly
            ' on a terminator stops the loop.
            strBuf_String = Mid(strBuf_String, (loHiTagpos + Len(str区切り文字2)))

            loHiTagpos = InStr(StrConv(strBuf_String, vbUpperCase), str区切り文字2)
            bufSE2(loLoopStepCount1) = Mid(strBuf_String, 1, loHiTagpos - 1)
            strBuf_String = Mid(strBuf_String, (loHiTagpos + Len(str区切り文字2)))

            loHiTagpos = InStr(StrConv(strBuf_String, vbUpperCase), str区切り文字1)
            bufSE3(loLoopStepCount1) = Mid(strBuf_String, 1, loHiTagpos - 1)
            strBuf_String = Mid(strBuf_String, (loHiTagpos + Len(str区切り文字1)))

            loLoopStepCount1 = loLoopStepCount1 + 1
        Loop
    End Sub
    'LOGメッセージラベル
    Private Sub loPutメッセージバー(ByVal BufMsg As String, Optional ByVal Err_Flg As Integer = 0)
        txtメッセージバー.Text = BufMsg
        Select Case Err_Flg
            Case 0
                txtメッセージバー.BackColor = System.Windows.Forms.Control.DefaultBackColor
            Case 1
                txtメッセージバー.BackColor = System.Drawing.Color.Yellow
            Case 2
                txtメッセージバー.BackColor = System.Drawing.Color.Red
            Case Else
                txtメッセージバー.BackColor = System.Windows.Forms.Control.DefaultBackColor
        End Select
        txtメッセージバー枠.BackColor = txtメッセージバー.BackColor
    End Sub
    Private Sub chengeRadioButtan(ByVal bufRadioButton1 As System.Windows.Forms.RadioButton, ByVal bufRadioButton2 As System.Windows.Forms.RadioButton)
        ' Only the second button is touched: disabling and re-enabling it in a row leaves it
        ' enabled.
        bufRadioButton2.Enabled = False
        bufRadioButton2.Enabled = True

    End Sub
    'タイマーイベント

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One step per tick. The click wait and the sleep wait return before the step without
        ' touching the timer, so ticking simply continues. A stop request jumps straight to the
        ' shared reset at L2.
        On Error GoTo L2

        Dim buf_err_String As String = ""
        Dim buf_err_no As Integer = 0

        If blnAHERFflg = True Then
            ' With intAHERFmax at 10, the count runs from 0 to 11, so a click that never raises
            ' DocumentCompleted delays the script by 11 ticks.
            If intAHERFcnt <= intAHERFmax Then
                intAHERFcnt = intAHERFcnt + 1
                Exit Sub
            End If
        End If

        If g停止flg = True Then
            buf_err_String = "処理停止"
            GoTo L2
        End If


        If blnWaitFlg = True Then
            ' Example: SLEEP_ 3 with a 1000 ms interval sets the maximum to 3000. The count passes
            ' 1000, 2000, 3000 and 4000, so four ticks are skipped before the next step runs.
            If intWaitCount <= intWaitMax Then
                intWaitCount = intWaitCount + Timer1.Interval * 1
                loPutメッセージバー("STEP 処理中:処理待ち中 " + CStr(intWaitCount / 1000) + "/" + CStr(intWaitMax / 1000) + "秒")
                Exit Sub
            End If
        End If



        ' The timer is off while a step runs because steps pump messages with DoEvents, and a tick
        ' arriving then would start a second step in the middle of the first.
        Timer1.Enabled = False

        Select Case intStepMode
            Case 0
                ' gStepNo0_0 is a String, so this comparison and the increment below convert it to
                ' a number. Moving past the last row ends the run on the next tick.
                If UBound(gStepEvent0_1) < gStepNo0_0 Then
                    intStepMode = 1
                    intModStepMode = 1
                Else
                    If step_action(gStepEvent0_1, gStepEvent0_2, gStepEvent0_3, gStepNo0_0, buf_err_String, buf_err_no) = True Then
                        GoTo L2
                    End If
                    ' Jump steps store their target minus 2, so this increment leaves the index at
                    ' target minus 1. Jump targets are therefore 1-based row numbers: GOTO__ 5
                    ' runs row index 4.
                    gStepNo0_0 = gStepNo0_0 + 1
                End If
            Case Else
                buf_err_String = "処理終了"
                GoTo L2
        End Select

        Timer1.Enabled = True

L0:     Exit Sub
' Every stop path clears the stop request and both waits, then shows the message. When g自動実行中 read
' through gfrm is set, the whole application closes; otherwise the form stays open for another
' start.
L2:
        Timer1.Enabled = False
        g停止flg = False
        blnAHERFflg = False
        intAHERFcnt = 0
        blnWaitFlg = False
        intWaitCount = 0
        intWaitMax = 0
        loPutメッセージバー(buf_err_String, buf_err_no)

        If gfrm.g自動実行中 = True Then
            DesApplication()
        Else
            GoTo L0
        End If

    End Sub
    ''' <summary>
    ''' Runs the command in column 1 of row gStepNo. It returns True, leaving a message in
    ''' buf_err_String, only when a check fails or an error is raised; Timer1_Tick then ends the
    ''' run. Jump commands write gStepNo through ByRef, and Timer1_Tick increments it afterwards.
    ''' </summary>
    Private Function step_action(ByVal loStepEvent1() As String, ByVal loStepEvent2() As String, ByVal loStepEvent3() As String _
                                 , ByRef gStepNo As String, ByRef buf_err_String As String, ByRef buf_err_no As Integer) As Boolean


        On Error GoTo L2

        Dim MixiUrlAppli As HtmlElement
        Dim loLinkCount As Long
        Select Case loStepEvent1(gStepNo)
            Case "ACCEPT"
                '受け取り
                loPutメッセージバー("STEP" & gStepNo & " 処理中:表示 " & loStepEvent3(gStepNo))

                gMulti_WebBrowser_GetUrl(WebBrowser1, loStepEvent3(gStepNo))
            Case "CHECK1"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:チェック")
                ' CHECK1 stops the run with the column 2 message when the page contains the column
                ' 3 text. CHECK2 below stops when the page lacks it.
                If InStr(WebBrowser1.DocumentText, loStepEvent3(gStepNo)) = 0 Then

                Else
                    buf_err_String = loStepEvent2(gStepNo)
                    buf_err_no = 1
                    GoTo L2
                End If
            Case "CHECK2"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:チェック")
                If InStr(WebBrowser1.DocumentText, loStepEvent3(gStepNo)) <> 0 Then

                Else
                    buf_err_String = loStepEvent2(gStepNo)
                    buf_err_no = 1
                    GoTo L2
                End If

            Case "CHK_GO"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:文章チェック")
                If InStr(WebBrowser1.DocumentText, loStepEvent2(gStepNo)) <> 0 Then
                    ' Column 3 holds the 1-based target row and is converted from text by the
                    ' subtraction.
                    gStepNo = loStepEvent3(gStepNo) - 2
                End If
            Case "COUNT1"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:カウント初期化A")
                stepcount1 = loStepEvent3(gStepNo)
            Case "CNT+1_"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:カウントアップA")
                stepcount1 = stepcount1 + loStepEvent3(gStepNo)
            Case "CTCHK1"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:カウント確認A")
                ' Unlike the other jumps, the target row is read from column 2 here, and column 3
                ' holds the expected count.
                If loStepEvent3(gStepNo) <> stepcount1 Then
                    gStepNo = loStepEvent2(gStepNo) - 2
                End If
            Case "GOTO__"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:ループ or Goto")
                gStepNo = loStepEvent3(gStepNo) - 2
            Case "SAVEUL"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:現状のＵＲＬを記憶 ")
                strDefoURL1 = WebBrowser1.Url.AbsoluteUri
            Case "PUTURL"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:記憶したＵＲＬを表示 ")
                WebBrowser_GetUrl(WebBrowser1, strDefoURL1)
            Case "CHKURL"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:記憶したＵＲＬと現状のページを確認 ")
                If strDefoURL1 <> WebBrowser1.Url.AbsoluteUri Then
                    gStepNo = loStepEvent3(gStepNo) - 2
                End If
            Case "CHK_U2"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:URLチェック ")
                If loStepEvent2(gStepNo) = WebBrowser1.Url.AbsoluteUri Then

                    gStepNo = loStepEvent3(gStepNo) - 2

                End If
            Case "CLICK_"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:ボタンクリック")
                ' The page source is checked for the column 3 text first, then the element with
                ' that text as its name or id is clicked. ClickWait makes the following ticks wait
                ' for the page to finish loading.
                If InStr(WebBrowser1.DocumentText, loStepEvent3(gStepNo)) <> 0 Then
                    'コントロールにかかわらずクリック前には一度処理を返します
                    ClickWait()

                    gSettimer_Stert()

                    WebBrowser1.Document.All(loStepEvent3(gStepNo)).InvokeMember("click")
                    gSettimer_check()

                End If
            Case "A_CLK_"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:リンククリック")
                ' Only the first link whose href contains the column 3 text is clicked. A_CLKN
                ' matches on the visible text and A_CLKI on the inner HTML instead.
                For Each MixiUrlAppli In WebBrowser1.Document.GetElementsByTagName("A")
                    If InStr(MixiUrlAppli.GetAttribute("href"), loStepEvent3(gStepNo)) <> 0 Then

                        'コントロールにかかわらずクリック前には一度処理を返します
                        ClickWait()
                        gSettimer_Stert()
                        MixiUrlAppli.InvokeMember("click")
                        gSettimer_check()
                        Exit For
                    End If
                Next
            Case "A_CLKN"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:リンククリック")
                For Each MixiUrlAppli In WebBrowser1.Document.GetElementsByTagName("A")
                    If InStr(MixiUrlAppli.InnerText, loStepEvent3(gStepNo)) <> 0 Then

                        'コントロールにかかわらずクリック前には一度処理を返します
                        ClickWait()
                        gSettimer_Stert()
                        MixiUrlAppli.InvokeMember("click")
                        gSettimer_check()

                        Exit For
                    End If
                Next
            Case "A_CLKI"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:リンククリック")
                For Each MixiUrlAppli In WebBrowser1.Document.GetElementsByTagName("A")
                    If InStr(MixiUrlAppli.InnerHtml, loStepEvent3(gStepNo)) <> 0 Then

                        'コントロールにかかわらずクリック前には一度処理を返します
                        ClickWait()
                        gSettimer_Stert()
                        MixiUrlAppli.InvokeMember("click")
                        gSettimer_check()

                        Exit For
                    End If
                Next
            Case "A_CLK1"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:リンククリックA")
                ' Clicks the n-th matching link, where n is the stepcount1 counter set by COUNT1
                ' and CNT+1_, counting matches from 1. Example: with stepcount1 at 2, the second
                ' link whose href matches is clicked. No click happens when there are fewer
                ' matches.
                loLinkCount = 1
                For Each MixiUrlAppli In WebBrowser1.Document.GetElementsByTagName("A")
                    If InStr(MixiUrlAppli.GetAttribute("href"), loStepEvent3(gStepNo)) <> 0 Then
                        If stepcount1 = loLinkCount Then
                            'コントロールにかかわらずクリック前には一度処理を返します
                            ClickWait()
                            gSettimer_Stert()
                            MixiUrlAppli.InvokeMember("click")
                            gSettimer_check()
                            Exit For
                        Else
                            loLinkCount = loLinkCount + 1
                        End If
                    End If
                Next
            Case "SLEEP_"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:処理待ち中 " & loStepEvent3(gStepNo) & "秒")
                blnWaitFlg = True
                intWaitCount = 0
                ' Column 3 is in seconds; the count is kept in milliseconds to match
                ' Timer1.Interval.
                intWaitMax = loStepEvent3(gStepNo) * 1000
            Case "SLEEPA"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:処理待ち中 " & loStepEvent3(gStepNo) * 180 & "秒")
                blnWaitFlg = True
                intWaitCount = 0
                ' Column 3 counts units of 180 seconds: a value of 2 gives 360000 ms, shown as 360
                ' seconds.
                intWaitMax = loStepEvent3(gStepNo) * 180000
            Case "REF___"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:リフレッシュ")
                WebBrowser1.Refresh()
            Case "ACC_IE"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:外部IE表示 " & loStepEvent3(gStepNo))
                gWebNavigate(loStepEvent3(gStepNo))
            Case "CHK_IE"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:外部IEチェック")
                ' Same as CHECK1, but it reads the body HTML of the IE object instead of
                ' WebBrowser1.
                If InStr(IE.Document.body.InnerHTML, loStepEvent3(gStepNo)) = 0 Then
                Else
                    buf_err_String = loStepEvent2(gStepNo)
                    buf_err_no = 1
                    GoTo L2
                End If
            Case "SAVEIE"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:現状のＵＲＬを記憶 ")
                strDefoURL1 = IE.Document.url
            Case "PUT_IE"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:外部IE表示 " & strDefoURL1)
                gWebNavigate(strDefoURL1)
            Case "CKULIE"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:記憶したＵＲＬと現状のページを確認 ")
                If strDefoURL1 <> IE.Document.url Then
                    gStepNo = loStepEvent3(gStepNo) - 2
                End If
            ' Walks the IE page's links in document order. A link to a friend profile sets
            ' gItemExit1 when its HTML contains txt名前, or always when that box is empty. A link to
            ' an app page sets gItemExit2 in the same way with txtアプリ名. An accept (受け取る) or
            ' decline (受けない) link is clicked only when both flags are set and it matches the
            ' pressed start button. At most one link is clicked per step.
            Case "LSP_IE"
                Dim gItemExit1 As Boolean = False
                Dim gItemExit2 As Boolean = False
                Dim MixiUrl As Object
                For Each MixiUrl In IE.Document.Body.All.Tags("A")
                    Select Case True
                        Case InStr(MixiUrl.OuterHTML, "show_friend.pl?id=") <> 0
                            If Not CheckEmpty(txt名前.Text) Then
                                If InStr(MixiUrl.OuterHTML, txt名前.Text) <> 0 Then
                                    gItemExit1 = True
                                End If
                            Else
                                gItemExit1 = True
                            End If
                        Case InStr(MixiUrl.OuterHTML, "view_appli.pl?id=") <> 0
                            If Not CheckEmpty(txtアプリ名.Text) Then
                                If InStr(MixiUrl.OuterHTML, txtアプリ名.Text) <> 0 Then
                                    gItemExit2 = True
                                End If
                            Else
                                gItemExit2 = True
                            End If
                        Case InStr(MixiUrl.OuterHTML, "受け取る") <> 0
                            If gItemExit1 = True And gItemExit2 = True Then
                                If g選択開始ボタン = "cmd開始ボタン1" Then
                                    MixiUrl.Click()

                                    Do While IE.Busy
                                        Application.DoEvents()
                                    Loop
                                    Do While IE.ReadyState() <> WebBrowserReadyState.Complete
                                        Application.DoEvents()
                                    Loop
                                    gItemExit1 = False
                                    gItemExit2 = False
                                    Dim lwait As Integer
                                    Dim loGetHtmlTime As Date = Now
                                    ' Extra pause in milliseconds after an accept, read from
                                    ' txtwait.
                                    lwait = txtwait.Text
                                    Do While DateAdd(DateInterval.Second, lwait / 1000, loGetHtmlTime) >= Now
                                        Application.DoEvents()
                                    Loop
                                    Exit For
                                End If

                            End If
                        Case InStr(MixiUrl.OuterHTML, "受けない") <> 0
                            If gItemExit1 = True And gItemExit2 = True Then
                                If g選択開始ボタン = "cmd開始ボタン2" Then
                                    MixiUrl.Click()

                                    Do While IE.Busy
                                        Application.DoEvents()
                                    Loop
                                    Do While IE.ReadyState() <> WebBrowserReadyState.Complete
                                        Application.DoEvents()
                                    Loop
                                    gItemExit1 = False
                                    gItemExit2 = False
                                    Exit For
                                End If
                            Else
                                gItemExit1 = False
                                gItemExit2 = False
                            End If
                        Case Else
                    End Select

                Next
            Case "A_CLIE"
                loPutメッセージバー("STEP" & gStepNo & " 処理中:リンククリック")
                Dim MixiUrl As Object
                For Each MixiUrl In IE.Document.Body.All.Tags("A")
                    ' Matches the column 3 text against each link's whole outer HTML and clicks
                    ' only the first hit, then pumps messages until the IE object reports idle and
                    ' complete.
                    If InStr(MixiUrl.OuterHTML, loStepEvent3(gStepNo)) <> 0 Then

                        MixiUrl.Click()

                        Do While IE.Busy
                            Application.DoEvents()
                        Loop
                        Do While IE.ReadyState() <> WebBrowserReadyState.Complete
                            Application.DoEvents()
                        Loop

                        Exit For
                    End If
                Next
        End Select
L0:     Exit Function
L2:
        ' A failed check has no error, so its message from column 2 is kept. A raised error
        ' replaces it with the error text.
        If Err.Number <> 0 Then buf_err_String = Err.Description
        step_action = True
    End Function

    Private Sub initForm()
        TextBox4.Text = gDefoText4
    End Sub


    Private Sub btn更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn更新.Click
        On Error GoTo L0

        WebBrowser_GetUrl(WebBrowser1, TextBox1.Text)
L0:
    End Sub

    '時間の設定
    Private Sub gSettimer_Stert()
        ' Records the current page timestamp and the start time for gSettimer_check. It must be
        ' called before the action that loads a page, or a load that finishes first would go
        ' unnoticed.
        loOldGetHTMLTime = gGetHtmlTime

        loOldGetTime = Now
    End Sub
    'タイマー　のスリープ
    Private Sub gSettimer_check()

        ' Pumps messages until either DocumentCompleted handler changes gGetHtmlTime, or 60
        ' seconds pass. A step that loads no page therefore blocks for the full minute.
        Do While loOldGetHTMLTime = gGetHtmlTime And _
            DateAdd(DateInterval.Second, 60, loOldGetTime) >= Now

            Application.DoEvents()

        Loop
    End Sub

    Private Sub ClickWait()
        blnAHERFflg = True
        intAHERFcnt = 0
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Dim DataGridViewCount As Integer = 0

    ''' <summary>
    ''' A completed load ends any click wait at once and shows the new address in the address box.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        gGetHtmlTime = Now
        blnAHERFflg = False
        intAHERFcnt = 0
        TextBox1.Text = WebBrowser1.Url.ToString
    End Sub

    ''' <summary>
    ''' Errors are swallowed, for example when there is no history to go back to.
    ''' </summary>
    Private Sub btnGoBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoBack.Click
        On Error GoTo L0
        WebBrowser1.GoBack()
L0:
    End Sub

    Private Sub btnGoForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoForward.Click
        On Error GoTo L0
        WebBrowser1.GoForward()
L0:
    End Sub

    ''' <summary>
    ''' Enter in the address box loads the typed address through btn更新_Click.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        On Error GoTo L0
        If e.KeyCode = Keys.Enter Then
            btn更新_Click(sender, e)
        End If
L0:
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        DesApplication()
    End Sub

    Private Sub 表示非表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示非表示ToolStripMenuItem.Click
        Me.Visible = Not (Me.Visible)
        If Me.Visible Then
            Me.WindowState = FormWindowState.Normal
            Me.Activate()

        End If
    End Sub

    ''' <summary>
    ''' A click on the tray icon toggles visibility like the menu item. Restoring from the hidden
    ''' state resets the window state so a minimized form reappears.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        Me.Visible = Not (Me.Visible)
        If Me.Visible Then
            Me.WindowState = FormWindowState.Normal
            Me.Activate()

        End If
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' The helper browser also updates the shared timestamp, so a WebBrowser_GetUrl call on it can
    ''' finish waiting.
    ''' </summary>
    Private Sub WebBrowser2_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        gGetHtmlTime = Now

    End Sub

    Private Sub cmd開始ボタン1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd開始ボタン1.Click
        ' LSP_IE reads this name to choose between accepting (button 1) and declining (button 2).
        g選択開始ボタン = "cmd開始ボタン1"
        lo開始ボタン()

    End Sub

    Private Sub cmd開始ボタン2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd開始ボタン2.Click
        g選択開始ボタン = "cmd開始ボタン2"
        lo開始ボタン()
    End Sub
    ''' <summary>
    ''' Resets every counter and wait, then starts again from the parsed step list. gStepNo1_0 is
    ''' never changed from 0, so each run starts at the first row. The array assignments share the
    ''' parsed arrays rather than copying them.
    ''' </summary>
    Private Sub lo開始ボタン()
        Timer1.Interval = TextBox4.Text
        stepcount1 = 0
        strBuf_String1 = ""
        loPutメッセージバー("")
        blnAHERFflg = False
        intAHERFcnt = 0
        intAHERFmax = 10
        blnWaitFlg = False
        intWaitCount = 0
        intWaitMax = 0
        gStepNo0_0 = gStepNo1_0
        gStepEvent0_1 = gStepEvent1_1
        gStepEvent0_2 = gStepEvent1_2
        gStepEvent0_3 = gStepEvent1_3
        intStepMode = 0


        ' Index 0 passes False to gWebCreateIe; every other index passes True.
        Select Case cmb操作見る.SelectedIndex
            Case 0
                gWebCreateIe(False)
            Case Else
                gWebCreateIe(True)

        End Select


        g停止flg = False
        Timer1.Enabled = True

    End Sub
    ''' <summary>
    ''' Presets for the LSP_IE filters. An empty name or app box matches any item. Text not listed
    ''' here leaves the boxes as they are.
    ''' </summary>
    Private Sub lo簡単設定_選択()

        Select Case cmb簡単設定.Text
            Case "すべてのアプリ"
                txt名前.Text = ""
                txtアプリ名.Text = ""
                txt備考.Text = ""

            Case "はじめよう森の生活"
                txt名前.Text = ""
                txtアプリ名.Text = "はじめよう森の生活"
                txt備考.Text = ""

            Case "はじめようマイ・キングダム"
                txt名前.Text = ""
                txtアプリ名.Text = "はじめようマイ・キングダム"
                txt備考.Text = "プレゼント"

            Case "はじめようマイ・バー"
                txt名前.Text = ""
                txtアプリ名.Text = "はじめようマイ・バー"
                txt備考.Text = ""

            Case "はじめようマイ・カジノ"
                txt名前.Text = ""
                txtアプリ名.Text = "はじめようマイ・カジノ"
                txt備考.Text = "プレゼント！"

        End Select
    End Sub
    Private Sub cmb簡単設定_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb簡単設定.SelectedIndexChanged
        lo簡単設定_選択()
    End Sub

    Private Sub cmb操作見る_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb操作見る.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Only sets the request; the next tick that gets past the click wait ends the run. A step
    ''' already running finishes first.
    ''' </summary>
    Private Sub cmd停止_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd停止.Click
        g停止flg = True
    End Sub
End Class
