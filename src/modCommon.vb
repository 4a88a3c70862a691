''' <summary>
''' Holds the entry point and shared helpers. Main resolves the INI folder, uses a named mutex to
''' allow one running instance, copies up to two command-line arguments into gArgs, shows Form1 and
''' runs a message loop with no main form. After that loop ends, Main closes the browser object and
''' releases the mutex. The helpers cut text between markers, test for empty values, classify half-
''' and full-width characters and start external programs, mostly swallowing errors through On Error
''' jumps.
''' </summary>
Module modCommon
    Public gfrm As Form1
    'コマンドライン引数を格納するための配列

    Public gArgs(1) As String

    Public groa_exec_ok As String = ""
    Public gIt_makes As String = ""
    Public groa_exec_free As String = ""
    Public groa_exec_add As String = ""
    Public gAlert As String = ""

    Public gNoExec As Boolean = False

    Public gLoginVisibleMode As Integer = 0

    Public gVarAreat As Boolean = False

    Public Function GetWebString(ByVal strBuf_String As String, ByVal strStartMarker As String, ByVal strEndMarker As String) As String
        ' Any error jumps to L0 and the function returns Nothing. This includes a start marker
        ' that is not found, because InStr then returns 0, which the second InStr rejects as a
        ' start position.
        On Error GoTo L0

        ' Only the markers are upper-cased, so they match only upper-case text in the buffer.
        strStartMarker = StrConv(strStartMarker, VbStrConv.Uppercase)
        strEndMarker = StrConv(strEndMarker, VbStrConv.Uppercase)

        Dim glo開始 As Integer, gli最後 As Integer
        glo開始 = InStr(strBuf_String, strStartMarker)
        gli最後 = InStr(glo開始, strBuf_String, strEndMarker)
        ' Example: buffer "<TITLE> Hi </TITLE>" with markers "<title>" and "</title>" gives start
        ' 1 and end 12; Mid from 8 for 4 characters gives " Hi ", trimmed to "Hi".
        Return Trim(Mid(strBuf_String, glo開始 + strStartMarker.Length, gli最後 - (glo開始 + strStartMarker.Length)))
L0:
    End Function

    Public Function CheckEmpty(ByVal In_TargetVal) As Boolean
        ' True for DBNull, Nothing or a zero-length value; otherwise the function falls through
        ' and returns the default False.
        If IsDBNull(In_TargetVal) = False And Len(In_TargetVal) <> 0 Then
        Else
            Return True
        End If
    End Function

    Public Function NzNull(ByVal In_TargetStr As String, ByVal Out_TergetStr As String) As String
        '指定した文字列が空データの場合は指定の文字に変換
        NzNull = ""
        If CheckEmpty(In_TargetStr) = True Then
            NzNull = Out_TergetStr
        Else
            NzNull = In_TargetStr
        End If
    End Function

    <STAThread()> _
    Sub Main(ByVal CmdArgs() As String)
        On Error GoTo L0

        Call GetIniSettingInit() '// iniファイルの格納先を取得する。

        Dim i As Integer, s As String
        Dim mtx As Threading.Mutex
        ' The mutex name is visible to other processes, and WaitOne(0) tests it without waiting,
        ' so a second copy shows the message and exits.
        mtx = New Threading.Mutex(False, "mixiappmsg")

        If Not mtx.WaitOne(0, False) Then
            MessageBox.Show("多重起動はできません。")
            Exit Sub
        End If

        '配列の初期化
        For i = 0 To UBound(gArgs)
            gArgs(i) = ""
        Next i

        'コマンドライン引数配列にコピー
        i = 0
        ' gArgs has two slots; copying stops after the second argument, so any further arguments
        ' are dropped.
        For Each s In CmdArgs
            gArgs(i) = s
            i = i + 1
            '配列の要素数より大きくならないようにする
            If i >= UBound(gArgs) + 1 Then
                Exit For
            End If
        Next s

        gfrm = New Form1
        gfrm.Show()

        gfrm.g自動実行中 = False

        ' Application.Run with no form keeps running after Form1 closes, until Application.Exit or
        ' ExitThread is called; only then do the cleanup lines below run.
        Application.Run()

        Call gWebClose()

        mtx.ReleaseMutex()
L0:
    End Sub

    '半角・全角文字判定関数
    '   戻り値：0=全角文字検出（半角のみの文字列でない場合）、N:半角文字検出
    Public Function Chk_HanZenString( _
        ByVal PIstrChkstr As String, _
        ByVal PIintChktype As Integer _
    ) As Long
        ' Type 0 returns the 1-based position of the first half-width character and type 1 that of
        ' the first full-width one. The result is 0 when none is found or the type is any other
        ' value; e.g. "あa" with type 0 gives 2.
        Dim sjisENC As System.Text.Encoding

        Dim lngCheckMaxLength As Long
        Dim lngCheckPoint As Long
        Dim strChk As String

        sjisENC = System.Text.Encoding.GetEncoding("Shift_JIS")

        Chk_HanZenString = 0
        lngCheckMaxLength = PIstrChkstr.Length
        lngCheckPoint = 1

        Do
            If lngCheckPoint > lngCheckMaxLength Then
                Exit Do
            End If

            '1文字切り取り
            strChk = Mid(PIstrChkstr, CInt(lngCheckPoint), 1)

            ' A character that encodes to one Shift_JIS byte counts as half-width, which includes
            ' half-width katakana.
            If sjisENC.GetByteCount(strChk) = 1 Then
                '半角文字（バイト数が１の時は半角）
                If PIintChktype = 0 Then
                    '半角が検出された
                    Chk_HanZenString = lngCheckPoint
                    Exit Do
                End If
            Else
                '全角文字（全角に削る必要は無い）
                If PIintChktype = 1 Then
                    '全角が検出された
                    Chk_HanZenString = lngCheckPoint
                    Exit Do
                End If
            End If

            lngCheckPoint = lngCheckPoint + 1L
        Loop
    End Function

    '実行ファイル等のパスを取得する関数
    Public Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName( _
          System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Sub gFileDelete(ByVal loTergetStr As String)
        On Error GoTo L0

        Kill(loTergetStr)

        Exit Sub
L0:
    End Sub

    Function gUpDate() As Boolean
        On Error GoTo L0

        ' Returns True only when the updater in the application folder is started with argument
        ' "1"; a No answer, a missing file or a launch error returns False.
        gUpDate = False
        If MsgBox("アップデート用の画面を表示します。よろしいですか？", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Function
        End If

        Dim gls1 As String
        gls1 = GetAppPath() & "\RoaAutoWinkUpdate.exe"

        If System.IO.File.Exists(gls1) = True Then
            Shell(gls1 & " 1", AppWinStyle.NormalFocus)
            Return True
        End If

        MsgBox("RoaAutoWinkUpdate.exe が見つかりません。開くのに失敗しました。", MsgBoxStyle.Information)
        Exit Function
L0:
        MsgBox("RoaAutoWinkUpdate.exe を開くのに失敗しました。", MsgBoxStyle.Information)
    End Function

    Sub gStertExe(ByVal TergetObj As Object, ByVal TergetExe As String, ByVal TergetArguments As String)
        On Error GoTo L0

        Dim psi As New System.Diagnostics.ProcessStartInfo()
        psi.FileName = TergetExe
        psi.Arguments = TergetArguments
        psi.Verb = "Open"
        System.Diagnostics.Process.Start(psi)

        Exit Sub
L0:
        MsgBox("エラーが発生しました。グーグルクロームがインストールされているか確認してください", MsgBoxStyle.Information)
    End Sub

End Module
