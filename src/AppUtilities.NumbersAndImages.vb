' Gathers general helpers that turn loosely typed input into numbers, dates and times, returning
' 0, an empty string or Nothing where they catch a failure instead of throwing. The folder,
' printer and shell-verb lookups fill a caller's array by reference from index 1, leave index 0
' unused and return a count. The folder and array-bound helpers return -1 and copy the Err number
' and text into ByRef outputs. Several helpers build on others: n_FolSubRoot on n_FolSubGen,
' n_ClpRowS on n_TxtRowS, j_Num45 on ParseDecimal, n_FromNowM on FormatDate, and both resize
' helpers on n_Cchg. The image helpers hand back new bitmaps that the caller owns; the rest handle
' paths, clipboard text, the command line and a folder picker.
Partial Module AppUtilities

    ''' <summary>
    ''' Reads a whole number from text without checking the type first, so any failure simply yields
    ''' 0.
    ''' </summary>
    Public Function n_Cchg(ByVal qNum As String) As Integer
        '数値（整数）（型判定なし/null時は0）

        Dim nRet As Integer = 0 '戻り
        Try
            ' CInt reads the text as a number and rounds it, so "1500.4" gives 1500. Text that
            ' CInt rejects, or a value outside Integer, returns 0.
            Select Case qNum
                ' VB compares Nothing as equal to "", so null and blank input both match this Case
                ' and return 0 without calling CInt.
                Case "", Nothing
                Case Else
                    ' CInt rounds a half to the even neighbour, so "2.5" gives 2 and "3.5" gives
                    ' 4.
                    nRet = CInt(qNum)
            End Select
        Catch ex As Exception
            '失敗
        End Try

        Return nRet

    End Function
    ''' <summary>
    ''' Counts CrLf-separated rows. n_TxtRowS also counts the empty piece after a final CrLf, so
    ''' that piece is taken off: "a", CrLf, "b", CrLf splits into 3 pieces and returns 2. Empty text
    ''' returns 0 without splitting, and a lone LF does not start a row.
    ''' </summary>
    Public Function n_ClpRowS(ByVal qClp As String) As Integer
        'クリップボード行数取得（末尾の改行は行に数えない/空白時は0）

        Dim nRet As Integer = 0 '戻り値

        Try
            If qClp <> "" Then
                nRet = n_TxtRowS(qClp)
                If qClp.EndsWith(CrLf) Then nRet -= 1
            End If
        Catch ex As Exception
        End Try

        '戻り値
        Return nRet
    End Function
    ''' <summary>
    ''' Turns date text into a yyyymmdd integer: 30 March 2017 becomes 2017*10000 + 3*100 + 30 =
    ''' 20170330. "now" in any letter case gives today, and the time of day is dropped.
    ''' </summary>
    Public Function n_Dte(ByVal qDte As String) As Integer
        '日付取得（返却：0なし、正常（yyyymmdd））
        'nowの場合は当日。日付として読めない文字列は0

        Dim tme As DateTime
        Dim nDteRet As Integer = 0 '戻り

        ' LCase turns Nothing into "", so null input reaches Case Else and returns 0 through the
        ' IsDate check.
        Select Case LCase(qDte)
            Case "now"
                tme = Now
            Case Else
                ' IsDate and CDate read the text under the current culture ("2017/03/30",
                ' Date.ToString). Blank or other text returns 0.
                If IsDate(qDte) = False Then Return nDteRet
                tme = CDate(qDte)
        End Select

        '戻り設定
        nDteRet = tme.Year * 10000 + tme.Month * 100 + tme.Day

        Return nDteRet

    End Function

    ''' <summary>
    ''' Lists every folder at any depth under qFolBas, not counting qFolBas itself, into qRetFolA
    ''' from index 1 and returns how many. The array is resized to count + 2, so index 0 and the
    ''' last index stay Nothing: 3 folders give indexes 0 to 4 with 1 to 3 filled. No folders
    ''' returns 0 with a two-element array.
    ''' </summary>
    Public Function n_FolSubGen(ByVal qFolBas As String, ByRef qRetFolA() As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
        'Ver140 フォルダ下のフォルダ取得（再帰）

        Dim nAllCnt As Integer = 0 '検出数（全部）
        Dim ii As Integer = 0

        Try
            'qFolBas下の全フォルダ検出
            Dim sFolA() As String = System.IO.Directory.GetDirectories(qFolBas, "*", System.IO.SearchOption.AllDirectories)

            '検出数
            nAllCnt = sFolA.Length

            '返却する配列数再定義
            ReDim qRetFolA(nAllCnt + 1)

            'qFolBas下の全フォルダ要素を返却用配列に取り込む
            For ii = 1 To nAllCnt
                qRetFolA(ii) = sFolA(ii - 1)
            Next
        Catch ex As Exception
            'ERR
            nAllCnt = -1
            ' A missing or unreadable folder makes GetDirectories throw before the ReDim, so -1
            ' comes back, the Err number and text go to the ByRef outputs, and qRetFolA keeps
            ' whatever the caller passed.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

        'RET
        Return nAllCnt

    End Function
    ''' <summary>
    ''' Collects the top-level folders of qFolBas, skipping the two system names, then asks
    ''' n_FolSubGen for the descendants of each and appends them to qRetFolA from index 1. The
    ''' top-level folders themselves are never placed in qRetFolA. qRetFolA is resized only inside
    ''' the loop over top-level folders, so with none found the caller's array comes back unchanged
    ''' and 0 is returned.
    ''' </summary>
    Public Function n_FolSubRoot(ByVal qFolBas As String, ByRef qRetFolA() As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
        'Ver140 ルート直下のみ（System Volume Information,$RECYCLE.BINは乗らない）
        'Ver140 qRetFolA(0)は返却しない。qRetFolA(1)～。
        'Ver140 上記設計の為、qRetFolAは再定義（本関数容易に）の必要あり

        Dim sFolA() As String '取得用フォルダ配列（1回め）
        Dim nFolCntAll As Integer = 0 '取得用フォルダ総数（1回め）
        Dim nFolCnt1 As Integer = 0 '取得用フォルダ数（1回め）
        Dim nFolCnt2 As Integer = 0 '取得用フォルダ数（2回め）
        Dim nFolCntAllRet As Integer = 0 '取得用フォルダ数（返し）
        Dim ii As Integer = 0 'i用
        Dim jj As Integer = 0 'j用

        ' Scratch array that n_FolSubGen resizes and refills on every call; only indexes 1 to the
        ' count it returns are read.
        Dim sRetFolA(0) As String 'ダミー配列

        '1回めは暫定的に多めの件数を設定
        nFolCntAll = 1000
        ReDim sFolA(nFolCntAll + 1)

        Try
            '起点フォルダからのフォルダ検出
            For Each sFol As String In My.Computer.FileSystem.GetDirectories(qFolBas, FileIO.SearchOption.SearchTopLevelOnly)

                'フォルダ名分解
                Dim sFolName As String = q_StrMid(sFol, 4, sFol.Length - 3, 0)

                'フォルダ名上2つは無視（また現過程でエラーになる可能性小）
                If sFolName = "System Volume Information" OrElse sFolName = "$RECYCLE.BIN" Then
                    Continue For
                End If

                'フォルダ数カウント
                nFolCnt1 += 1
                ' Indexes 1 to 1000 fit before the first growth. Each time the count passes the
                ' capacity, 1000 more slots are added with Preserve.
                If nFolCnt1 > nFolCntAll Then
                    nFolCntAll += 1000
                    ReDim Preserve sFolA(nFolCntAll + 1)
                End If

                '戻り用フォルダ配列設定
                sFolA(nFolCnt1) = sFol

            Next

            'フォルダ下のフォルダ再帰検出
            nFolCntAll = 0
            ' nFolCntAll is reused as the running total of descendants, and nFolCntAllRet holds
            ' the total before the current folder, so each batch lands right after the previous
            ' one. Batches of 2 and 3 fill indexes 1 to 2 and then 3 to 5, with the array resized
            ' to 3 and then to 6.
            For ii = 1 To nFolCnt1
                nFolCnt2 = n_FolSubGen(sFolA(ii), sRetFolA, nRetErr, qRetErr)
                ' A failure under any top-level folder ends the whole scan with -1. n_FolSubGen
                ' has already filled nRetErr and qRetErr through the shared ByRef arguments, and
                ' folders appended before the failure stay in qRetFolA.
                If nFolCnt2 = -1 Then
                    'フォルダ下のフォルダ検出でエラー
                    nFolCntAllRet = -1
                    Return nFolCntAllRet
                End If

                '件数加算
                nFolCntAll = nFolCntAll + nFolCnt2

                'フォルダ保存
                ReDim Preserve qRetFolA(nFolCntAll + 1)
                For jj = 1 To nFolCnt2
                    qRetFolA(nFolCntAllRet + jj) = sRetFolA(jj)
                Next

                '取得総数退避
                nFolCntAllRet = nFolCntAll
            Next

            '取得フォルダ総数設定
            nFolCntAllRet = nFolCntAll

        Catch ex As Exception
            'エラー
            nFolCntAllRet = -1
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
        End Try

        'RET
        Return nFolCntAllRet

    End Function
    ''' <summary>
    ''' Returns the minutes from now until today's nHour:nMinute, negative once that time has
    ''' passed: at 10:30:00, (11, 0) gives 30 and (9, 0) gives -90. The time is built as text from
    ''' FormatDate(-1) and read back with CDate under the current culture. Text CDate cannot read,
    ''' such as hour 25, throws to the caller because nothing here catches it.
    ''' </summary>
    Public Function n_FromNowM(ByVal nHour As Integer, ByVal nMinute As Integer) As Integer
        'Ver139 現在時刻から分後（～分前）を返却

        Dim nRetMinute As Integer = 0 '返却する分後（～分前）
        Dim tmCheck As Date

        '時刻作成
        tmCheck = CDate(FormatDate(-1) & " " & nHour.ToString & ":" & nMinute.ToString & ":00")

        '分取得
        nRetMinute = CInt(DateDiff(DateInterval.Minute, Now, tmCheck))

        'RET
        Return nRetMinute

    End Function
    ''' <summary>
    ''' Returns the 1-based position of qFnd in qStr, searching from character nStt, or 0 when it is
    ''' absent. bFzy selects a text compare that ignores case, so ("AbcABC", "abc", True) gives 1
    ''' while the binary compare gives 0. nStt is passed ByRef but never changed.
    ''' </summary>
    Public Function n_Instr(ByVal qStr As String, ByVal qFnd As String, ByVal bFzy As Boolean, Optional ByRef nStt As Integer = 1) As Integer

        Dim nPos As Integer = 0

        If bFzy Then
            'あいまい
            nPos = InStr(nStt, qStr, qFnd, CompareMethod.Text)
        Else
            nPos = InStr(nStt, qStr, qFnd, CompareMethod.Binary)
        End If

        Return nPos

    End Function
    ''' <summary>
    ''' Counts the bytes the text takes in Shift_JIS, where ASCII characters take 1 byte and
    ''' full-width Japanese characters take 2, so "abcあ" gives 5.
    ''' </summary>
    Public Function n_LenB(ByVal qTxt As String) As Integer

        Dim nByte As Integer = 0 'バイト数

        nByte = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(qTxt)

        Return nByte

    End Function
    ''' <summary>
    ''' Passes every argument unchanged to n_MsgBox on the default RetryDialog form instance and
    ''' returns its result.
    ''' </summary>
    Public Function n_MsgBox(ByVal nKnd As Integer, ByVal qMsg As String, ByVal qTtl As String, Optional ByVal nTme As Integer = 30, Optional ByVal bFocYes As Boolean = True) As Integer
        'Ver140 自動消去が付いているMessageBox

        Dim nBtn As Integer = 0 '選択されたボタン

        nBtn = My.Forms.RetryDialog.n_MsgBox(nKnd, qMsg, qTtl, nTme, bFocYes)

        'RET
        Return nBtn

    End Function
    ''' <summary>
    ''' Fills qRetNmeA from index 1 with the installed printer names and returns the count. The
    ''' array starts with indexes up to 1001, so 1000 names fit; a 1001st raises an out-of-range
    ''' error, which is caught and returns 0 with the array left at full size. On success the array
    ''' is cut to count + 2 elements.
    ''' </summary>
    Public Function GetPrinterNames(ByRef qRetNmeA() As String) As Integer
        'Ver140 使用可能プリンタ名一覧取得

        Dim nCntTot As Integer = 0 'プリンタ総数

        'プリンタ上限保存
        ReDim qRetNmeA(1001)

        Try
            '取得結果に対してループ
            For Each sPrn As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters

                'プリンタ名数カウント
                nCntTot = nCntTot + 1

                'プリンタ名設定
                qRetNmeA(nCntTot) = sPrn

            Next

            '再定義
            ReDim Preserve qRetNmeA(nCntTot + 1)

            GetPrinterNames = nCntTot

        Catch ex As Exception
            'ERR
        End Try

    End Function
    ''' <summary>
    ''' Fills qRetVervA from index 1 with the shell verbs, such as open or print, that Windows has
    ''' registered for the file's type, and returns their count.
    ''' </summary>
    Public Function n_RefVerbS(ByVal qPthFil As String, ByRef qRetVervA() As String) As Integer
        '印刷、TYPE、CLOSEを取得する

        Dim sArgs As Integer = 0 '配列数の加工値
        Dim nArgs As Integer = 0 '件数

        'プロセススタートの起動情報を設定する
        Dim sArgInfo As ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(qPthFil)

        ' The return value is set only after the loop, so any exception returns 0. With no verbs
        ' the array is cut to two Nothing elements and 0 is returned.
        Try

            For Each sArg As String In sArgInfo.Verbs

                ' On the first verb both counters are 0, so the array grows to 1002 slots; the
                ' next growth of 1000 comes when the count reaches 1000.
                If sArgs >= nArgs Then
                    sArgs = sArgs + 1000
                    ReDim Preserve qRetVervA(sArgs + 1)
                End If
                nArgs = nArgs + 1

                qRetVervA(nArgs) = sArg

            Next

            '件数取得
            n_RefVerbS = nArgs

            '再定義
            ReDim Preserve qRetVervA(n_RefVerbS + 1)

        Catch ex As Exception
            'ERR
        End Try

    End Function
    ''' <summary>
    ''' One generator is created with the module and shared by every call, so calls in quick
    ''' succession continue a single sequence.
    ''' </summary>
    Private ReadOnly oRndGen As New Random
    ''' <summary>
    ''' Returns a random integer from nNumL up to but not including nNumU, so (1, 6) gives 1 to 5.
    ''' Equal bounds return nNumL, and nNumL above nNumU makes Random.Next throw to the caller.
    ''' </summary>
    Public Function n_Rnd(ByVal nNumL As Integer, ByVal nNumU As Integer) As Integer
        'Ver120 ランダム取得

        n_Rnd = oRndGen.Next(nNumL, nNumU)

    End Function
    ''' <summary>
    ''' Down gives the selected index plus 1 and any other key gives 0. The result is not checked
    ''' against the tab count, so Down on the last tab returns a value equal to TabCount.
    ''' </summary>
    Public Function n_TabDwn(ByVal oTab As TabControl, ByVal e As System.Windows.Forms.KeyEventArgs) As Integer
        'Ver126 タブを移動（下）

        Dim nKnd As Integer = 0 '返却する表示するタブ

        '押されたキーを判定
        Select Case e.KeyCode
            Case Keys.Down
                nKnd = oTab.SelectedIndex + 1
        End Select

        n_TabDwn = nKnd

    End Function
    ''' <summary>
    ''' Turns "HH:mm:ss" text into an HHMMSS integer: "09:05:30" becomes 9*10000 + 5*100 + 30 =
    ''' 90530, so the hour's leading zero is lost. Midnight, "00:00:00", returns 0, the same value
    ''' as a failure.
    ''' </summary>
    Public Function ParseTime(ByVal qTme As String) As Integer
        'Ver133 時刻取得（返却：0なし、正常（HHMMSS））

        Dim nHou As Integer = 0 '時
        Dim nMin As Integer = 0 '分
        Dim nSec As Integer = 0 '秒
        Dim nTmeRet As Integer = 0 '戻り

        'nowの場合は現在。8バイト以外は異常
        Select Case LCase(qTme)
            Case "now"
                qTme = Now.ToString("HH:mm:ss")
            Case Else
                ' Only the length is checked. The characters at positions 3 and 6 are never
                ' inspected, and non-digit hour, minute or second text returns 0.
                If Len(qTme) <> 8 Then
                    'なし
                    GoTo ParseTime_Exit
                End If
        End Select

        '時分秒
        Try
            ' Characters 1-2, 4-5 and 7-8 hold the hour, minute and second.
            nHou = CInt(Left(qTme, 2))
            nMin = CInt(Mid(qTme, 4, 2))
            nSec = CInt(Mid(qTme, 7, 2))
        Catch ex As Exception
            GoTo ParseTime_Exit
        End Try

        ' Each part must be in range, hours 0 to 23 and minutes and seconds 0 to 59, otherwise the
        ' result stays 0; "24:00:00" returns 0.
        Select Case nHou
            Case 0 To 23
            Case Else
                'ABN-End
                GoTo ParseTime_Exit
        End Select
        Select Case nMin
            Case 0 To 59
            Case Else
                'ABN-End
                GoTo ParseTime_Exit
        End Select
        Select Case nSec
            Case 0 To 59
            Case Else
                'ABN-End
                GoTo ParseTime_Exit
        End Select

        '戻り設定
        nTmeRet = nHou * 10000 + nMin * 100 + nSec

' Every failure path jumps here with nTmeRet still 0.
ParseTime_Exit:

        ParseTime = nTmeRet

    End Function
    ''' <summary>
    ''' Counts the pieces the text splits into at each CrLf pair, the empty piece after a final
    ''' break included: "" gives 1, and "a" followed by CrLf gives 2. A lone CR or LF does not
    ''' split. Nothing makes Split throw, which is caught and returns 0.
    ''' </summary>
    Public Function n_TxtRowS(ByVal qTxt As String) As Integer

        Dim nRet As Integer = 0 '戻り値
        Dim sRowA() As String = New String() {CrLf}

        Try
            Dim sRowAll() As String = qTxt.Split(sRowA, StringSplitOptions.None)
            nRet = sRowAll.GetUpperBound(0) + 1
        Catch ex As Exception
        End Try

        '戻り値
        Return nRet
    End Function

    ''' <summary>
    ''' Returns the array's upper bound, or -1 with the Err number and text when UBound throws, as
    ''' it does for Nothing. An empty array also yields -1 from UBound, but then nRetErr and qRetErr
    ''' keep the caller's values, which tells the two cases apart.
    ''' </summary>
    Public Function n_Ubound1(ByVal qAry() As String, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
        '配列チェック（エラー取得）

        Dim nRetUbo As Integer = 0 '戻り値

        Try
            nRetUbo = UBound(qAry)
        Catch ex As Exception
            '失敗
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            nRetUbo = -1
        End Try

        '戻り値
        Return nRetUbo

    End Function
    ''' <summary>
    ''' Two-dimensional form of n_Ubound1. nAry is the 1-based dimension, and a dimension the array
    ''' lacks makes UBound throw, returning -1 with the error filled in.
    ''' </summary>
    Public Function n_Ubound2(ByVal qAry(,) As String, Optional ByVal nAry As Integer = 1, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
        '配列チェック（エラー取得）

        Dim nRetUbo As Integer = 0 '戻り値

        Try
            nRetUbo = UBound(qAry, nAry)
        Catch ex As Exception
            '失敗
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            nRetUbo = -1
        End Try

        '戻り値
        Return nRetUbo

    End Function
    ''' <summary>
    ''' Three-dimensional form of n_Ubound2, with nAry from 1 to 3.
    ''' </summary>
    Public Function n_Ubound3(ByVal qAry(,,) As String, Optional ByVal nAry As Integer = 1, Optional ByRef nRetErr As Integer = 0, Optional ByRef qRetErr As String = "") As Integer
        '配列チェック（エラー取得）

        Dim nRetUbo As Integer = 0 '戻り値

        Try
            nRetUbo = UBound(qAry, nAry)
        Catch ex As Exception
            '失敗
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With
            nRetUbo = -1
        End Try

        '戻り値
        Return nRetUbo

    End Function
    ''' <summary>
    ''' Reads a decimal amount from text under the current culture, keeping the fraction: "1500.4"
    ''' gives 1500.4. Blank, Nothing and rejected text all return 0, so a 0 result can't be told
    ''' apart from bad input.
    ''' </summary>
    Public Function ParseDecimal(ByVal qNum As String) As Decimal
        'Ver101 金額（型判定なし/null時は0）

        Dim nRet As Decimal = 0 '戻り
        Try
            Select Case qNum
                Case "", Nothing
                Case Else
                    nRet = CDec(qNum)
            End Select
        Catch ex As Exception
            '失敗
        End Try

        Return nRet

    End Function
    ''' <summary>
    ''' Any value CDec cannot convert, such as NaN, infinity or a magnitude beyond Decimal's range,
    ''' throws inside the Try and returns 0.
    ''' </summary>
    Public Function DoubleToDecimal(ByVal dNum As Double) As Decimal
        'Ver103 金額（型判定なし/null時は0）

        Dim nRet As Decimal = 0 '戻り
        Try
            Select Case dNum
                Case 0, -0
                Case Else
                    nRet = CDec(dNum)
            End Select
        Catch ex As Exception
            '失敗
        End Try

        Return nRet

    End Function
    ''' <summary>
    ''' Rounds jNum to nDigits decimal places using the rule chosen by nKnd; a negative nDigits
    ''' rounds left of the point, so 1234 with -1 and kind 2 gives 1230. Errors return 0.
    ''' </summary>
    Public Function j_Num45(ByVal nKnd As Integer, ByVal jNum As Decimal, ByVal nDigits As Integer) As Decimal
        'Ver109 指定桁方法で四捨五入
        'nKnd返却方法（2:切り捨て 3:切り上げ 他:四捨五入）
        'nDigits指定桁（小数点以下の桁数）

        Dim jWk As Decimal = 0 'ワーク
        Dim jNumRet As Decimal = 0 '戻り値

        Try
            '指定桁
            jWk = ParseDecimal((10 ^ nDigits).ToString)

            ' jWk is 10^nDigits as a Decimal, 100 for 2 digits; the value is scaled up by it,
            ' rounded to a whole number and scaled back.
            Select Case nKnd
                ' Kind 2 cuts toward zero: 1.239 gives Floor(123.9)/100 = 1.23, and -1.239 gives
                ' Ceiling(-123.9)/100 = -1.23.
                Case 2
                    '切り捨て
                    If jNum > 0 Then
                        jNumRet = Math.Floor(jNum * jWk) / jWk
                    Else
                        jNumRet = Math.Ceiling(jNum * jWk) / jWk
                    End If
                ' Kind 3 moves away from zero: 1.231 gives 1.24, and -1.231 gives
                ' Floor(-123.1)/100 = -1.24.
                Case 3
                    '切り上げ
                    If jNum > 0 Then
                        jNumRet = Math.Ceiling(jNum * jWk) / jWk
                    Else
                        jNumRet = Math.Floor(jNum * jWk) / jWk
                    End If
                ' The default rounds halves away from zero, working in Double and passing the
                ' quotient's text back through ParseDecimal. For 1.235, 123.5 + 0.5 = 124 is
                ' floored and divided by 100 to give 1.24, and -1.235 gives -1.24 through the
                ' mirrored Ceiling.
                Case Else
                    If jNum > 0 Then
                        jNumRet = ParseDecimal((Math.Floor(CDbl(jNum * jWk) + 0.5) / CDbl(jWk)).ToString)
                    Else
                        jNumRet = ParseDecimal((Math.Ceiling(CDbl(jNum * jWk) - 0.5) / CDbl(jWk)).ToString)
                    End If
            End Select

        Catch ex As Exception
            'ERR
        End Try

        Return jNumRet

    End Function
    ''' <summary>
    ''' Decodes Base64 text and builds an image from the bytes through ImageConverter. The return
    ''' value is preset to Nothing, so Nothing, invalid Base64 or bytes that are not an image all
    ''' return Nothing. The caller owns the returned image.
    ''' </summary>
    Public Function o_ImgBase64(ByVal qImg As String) As System.Drawing.Image
        'Ver138 BASE64データをイメージにする
        '  Nothing:ERROR　Nothing以外：戻り値（イメージ）

        Dim bBuff() As Byte  'バイトバッファー
        Dim oiFrom As ImageConverter

        'ERR-RET
        o_ImgBase64 = Nothing

        Try

            ' バイト配列にBase64データをデコード(復号)
            bBuff = System.Convert.FromBase64String(qImg)

            ' バイト配列をイメージ形式に変換
            oiFrom = New ImageConverter
            o_ImgBase64 = CType(oiFrom.ConvertFrom(bBuff), System.Drawing.Image)

        Catch ex As Exception
            'ERR
        End Try

    End Function
    ''' <summary>
    ''' Draws the form at its outer Width and Height into a new bitmap that the caller owns. A zero
    ''' width or height makes New Bitmap throw to the caller.
    ''' </summary>
    Public Function o_ImgFrm(ByRef oFrm As Form) As System.Drawing.Image
        'Ver102 フォームを描画してイメージ返却

        Dim oBmp As Bitmap 'ビットマップ
        Dim oImgFrm As System.Drawing.Image = Nothing 'イメージ

        'インスタンス化
        oBmp = New Bitmap(oFrm.Width, oFrm.Height)
        '描画
        oFrm.DrawToBitmap(oBmp, New Rectangle(0, 0, oFrm.Width, oFrm.Height))
        'ビット保存
        oImgFrm = oBmp

        Return oImgFrm

    End Function
    ''' <summary>
    ''' Same as o_ImgFrm, drawing the panel and its child controls at the panel's Width and Height.
    ''' </summary>
    Public Function CapturePanel(ByRef oPnl As Panel) As System.Drawing.Image
        'Ver102 パネルを描画してイメージ返却

        Dim oBmp As Bitmap 'ビットマップ
        Dim oImgPnl As System.Drawing.Image = Nothing 'イメージ

        'インスタンス化
        oBmp = New Bitmap(oPnl.Width, oPnl.Height)
        '描画
        oPnl.DrawToBitmap(oBmp, New Rectangle(0, 0, oPnl.Width, oPnl.Height))
        'ビット保存
        oImgPnl = oBmp

        Return oImgPnl

    End Function
    ''' <summary>
    ''' Scales oImg to fit inside nResWid by nResHei while keeping its aspect ratio: the smaller of
    ''' the two ratios is applied to both sides. 800x600 into 400x400 gives ratios 0.5 and 0.667, so
    ''' 0.5 and a 400x300 result; a larger box enlarges the image. n_Cchg rounds the sizes to whole
    ''' pixels.
    ''' </summary>
    Public Function o_ImgResize1(ByVal oImg As System.Drawing.Image, ByVal nResWid As Integer, ByVal nResHei As Integer) As System.Drawing.Image
        'Ver139 表示変更する（縦横比保持）
        'nResWid:変更後の横幅 nResHei:変更後の縦幅

        Dim oRetImg As System.Drawing.Image = Nothing
        Dim oImgBef As System.Drawing.Image = Nothing
        Dim nWri As Single = 0 '拡大率
        Dim nWidOk As Single = 0 '横幅
        Dim nHeiOk As Single = 0 '縦幅
        Dim oGh2 As System.Drawing.Graphics = Nothing
        Dim oBmp2 As Bitmap = Nothing

        Try

            '返却変数
            oRetImg = Nothing

            'イメージ保存
            oImgBef = oImg

            With oImgBef
                nWidOk = ParseFloatOrZero((nResWid / .Width).ToString)
                nHeiOk = ParseFloatOrZero((nResHei / .Height).ToString)
                '小さい方（縦または横）を変更に使用
                nWri = Math.Min(nWidOk, nHeiOk)

                '表示変更する
                Dim tttt As Size = New Size(n_Cchg((nWri * .Width).ToString), n_Cchg((nWri * .Height).ToString))
                ' A target side of 0 makes New Bitmap throw; Catch then returns Nothing and oImg
                ' is not disposed.
                oBmp2 = New Bitmap(tttt.Width, tttt.Height)
                oGh2 = Graphics.FromImage(oBmp2)
                With oGh2
                    .DrawImage(oImgBef, 0, 0, tttt.Width, tttt.Height)
                    .Dispose()
                End With
                ' This disposes the image the caller passed in, so after a successful call oImg
                ' must not be used; only the returned bitmap stays valid.
                .Dispose()
                System.GC.Collect()
                oRetImg = oBmp2

            End With

        Catch ex As Exception
        End Try

        Return oRetImg

    End Function
    ''' <summary>
    ''' Same fit-inside scaling as o_ImgResize1, but the source is loaded from qPthFil and owned
    ''' here. Image.FromFile keeps the file open until the image is disposed, so the Dispose after
    ''' drawing, or the one in Catch on failure, releases the file. A missing or unreadable file
    ''' returns Nothing.
    ''' </summary>
    Public Function o_ImgResize2(ByVal qPthFil As String, ByVal nResWid As Integer, ByVal oResHei As Integer) As System.Drawing.Image
        'Ver133 表示変更する（縦横比保持）
        'nResWid:変更後の横幅 oResHei:変更後の縦幅

        Dim oRetImg As System.Drawing.Image = Nothing
        Dim oImgBef As System.Drawing.Image = Nothing
        Dim nWri As Single = 0 '拡大率
        Dim nWidOk As Single = 0 '横幅
        Dim nHeiOk As Single = 0 '縦幅
        Dim oGh2 As System.Drawing.Graphics = Nothing
        Dim oBmp2 As Bitmap = Nothing

        Try

            '返却変数
            oRetImg = Nothing

            'イメージ保存
            oImgBef = Bitmap.FromFile(qPthFil)

            With oImgBef
                nWidOk = ParseFloatOrZero((nResWid / .Width).ToString)
                nHeiOk = ParseFloatOrZero((oResHei / .Height).ToString)
                '小さい方（縦または横）を変更に使用
                nWri = Math.Min(nWidOk, nHeiOk)

                '表示変更する
                Dim tttt As Size = New Size(n_Cchg((nWri * .Width).ToString), n_Cchg((nWri * .Height).ToString))
                oBmp2 = New Bitmap(tttt.Width, tttt.Height)
                oGh2 = Graphics.FromImage(oBmp2)
                With oGh2
                    .DrawImage(oImgBef, 0, 0, tttt.Width, tttt.Height)
                    .Dispose()
                End With
                .Dispose()
                System.GC.Collect()
                oRetImg = oBmp2

            End With

        Catch ex As Exception
            If oImgBef IsNot Nothing Then oImgBef.Dispose()
        End Try

        Return oRetImg

    End Function
    ''' <summary>
    ''' Copies the primary screen, from its top-left corner, into a new bitmap of the primary
    ''' screen's size; other monitors are not captured. The caller owns the bitmap.
    ''' </summary>
    Public Function o_ImgScreen() As Image
        'Ver101 画面をキャプチャ

        Dim oImg As System.Drawing.Bitmap 'ビットマップ
        Dim oGh As System.Drawing.Graphics
        Dim oImgScrn As Image = Nothing

        'ERR-RET
        o_ImgScreen = Nothing

        oImgScrn = Nothing

        'instance
        oImg = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        oGh = Graphics.FromImage(oImg)

        With oGh
            .CopyFromScreen(New Point(0, 0), New Point(0, 0), oImg.Size)
            .Dispose()
        End With
        oGh = Nothing

        oImgScrn = oImg

        Return oImgScrn

    End Function
    ''' <summary>
    ''' Appends a backslash unless the text already ends with one: "C:\data" gives "C:\data\". Blank
    ''' or all-space text comes back unchanged. Only the last character is checked, so a trailing
    ''' space stays in front of the added backslash.
    ''' </summary>
    Public Function q_AddYen(ByVal qBas As String) As String
        'Ver101 末尾「\」加算

        q_AddYen = qBas

        If RTrim(q_AddYen) <> "" Then
            If q_AddYen.Substring(q_AddYen.Length - 1) <> "\" Then
                q_AddYen = q_AddYen & "\"
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the folder of the assembly containing this module, with a trailing backslash when
    ''' bAddYen is True.
    ''' </summary>
    Public Function q_AppPth(ByVal bAddYen As Boolean) As String
        '返却：本exeのフォルダを返却

        q_AppPth = ""

        q_AppPth = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        If bAddYen Then
            q_AppPth = q_AddYen(q_AppPth)
        End If

    End Function
    ''' <summary>
    ''' Unlike q_AppPth, returns the full path of the executable that started the application, file
    ''' name included.
    ''' </summary>
    Public Function q_AppPthFil() As String
        Return System.Windows.Forms.Application.ExecutablePath
    End Function
    ''' <summary>
    ''' Kind 1 turns every line break into a tab. CrLf pairs are replaced first so that one pair
    ''' yields one tab, then any lone CR or LF left over: "a", CrLf, "b", LF, "c" becomes a, b and c
    ''' joined by tabs. Kind 2 turns each tab into CrLf, and any other kind returns the text
    ''' unchanged.
    ''' </summary>
    Public Function q_ClpCrlfTab(ByVal nKnd As Integer, ByVal qClp As String) As String
        'Ver109 クリップボードCrLf-Tab

        'RET
        q_ClpCrlfTab = ""

        Select Case nKnd
            Case 1
                'クリップボードCrLf-Tab
                q_ClpCrlfTab = qClp.Replace(CrLf, vbTab)
                q_ClpCrlfTab = q_ClpCrlfTab.Replace(vbCr, vbTab)
                q_ClpCrlfTab = q_ClpCrlfTab.Replace(vbLf, vbTab)
            Case 2
                'Tab-CrLf
                q_ClpCrlfTab = qClp.Replace(vbTab, CrLf)
            Case Else
                q_ClpCrlfTab = qClp
        End Select

    End Function
    ''' <summary>
    ''' GetCommandLineArgs puts the program path at index 0, so the second element counted is the
    ''' first real argument. Later arguments are ignored, and "" is returned when no argument was
    ''' given.
    ''' </summary>
    Public Function q_Cmd1() As String
        'Ver101 コマンドラインから1件取り出す

        Dim nCnt As Integer = 0 'カウント
        Dim sComA() As String ' コマンドライン引数の配列を取得
        Dim sParam As String = "" '取得したパラメータ

        '** RET
        q_Cmd1 = ""

        'コマンドライン引数の配列を取得
        sComA = System.Environment.GetCommandLineArgs

        Try
            '起動コマンドライン取得（2件目は固定）-----------
            For Each sParam In sComA

                nCnt = nCnt + 1
                If nCnt = 2 Then
                    q_Cmd1 = sParam
                End If
            Next
            '---------------------------------------------
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Removes every CR and every LF: "a", CrLf, "b" becomes "ab". Nothing makes Replace throw,
    ''' which is caught and returns "".
    ''' </summary>
    Public Function q_DelCr(ByVal qTxt As String) As String
        'Ver102 文字列中のCRを全て消す

        '初期化
        q_DelCr = ""

        Try
            q_DelCr = qTxt.Replace(vbCr, "").Replace(vbLf, "")

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Values from 10000101 to 99991231 are split by division: 20170330 gives year 2017, month
    ''' (20170330 Mod 10000) \ 100 = 3 and day 30. Any other value except -1 returns "". A value in
    ''' range that is no real date, such as 20170230, makes New DateTime throw to the caller.
    ''' Unlisted styles fall back to style 11.
    ''' </summary>
    Public Function FormatDate(ByVal nDte As Integer, Optional ByVal bEra As Boolean = False, Optional ByVal nSty As Integer = 11) As String
        'Ver101 日付文字列取得
        'nDte:日付（yyyymmdd）「-1」は現在、範囲外は空白を返却
        'bEra=:True-和暦変換する/False-和暦変換しない
        'nSty:スタイル　11スラッシュ区切りゼロ詰（2017/03/30）　12スペース有（2017/ 3/ 30）　13スペース無（2017/3/30）　21漢字ゼロ詰　22漢字スペース有　23漢字スペース無

        Dim nDay As Integer = 0
        Dim nMonth As Integer = 0
        Dim nYear As Integer = 0
        Dim jpci As System.Globalization.CultureInfo
        Dim tme As System.DateTime
        Dim qDteRet As String = ""

        ' With JapaneseCalendar on the ja-JP culture, "gg" gives the era name and "yy" the year
        ' within that era; jpci is passed only for the era styles.
        jpci = New System.Globalization.CultureInfo("ja-JP", True) '年号対応
        jpci.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar() '年号対応

        Select Case nDte
            Case -1
                '当日
                If bEra Then
                    '**和暦
                    Select Case nSty
                        Case 12
                            'スラッシュ-有-スペース有
                            qDteRet = Now.ToString("ggyy/ M/ d", jpci)
                        Case 13
                            'スラッシュ-有-スペース無
                            qDteRet = Now.ToString("ggyy/M/d", jpci)
                        Case 21
                            '漢字-有-月日ゼロ詰
                            qDteRet = Now.ToString("ggyy年MM月dd日", jpci)
                        Case 22
                            '漢字-有-月日スペース
                            qDteRet = Now.ToString("ggyy年 M月 d日", jpci)
                        Case 23
                            '漢字-有-月日スペース無
                            qDteRet = Now.ToString("ggyy年M月d日", jpci)

                        Case Else
                            'スラッシュ-有-ゼロ詰
                            qDteRet = Now.ToString("ggyy/MM/dd", jpci)
                    End Select
                Else
                    '西暦
                    Select Case nSty
                        ' The Western styles pass no culture, so each "/" in the pattern becomes
                        ' the current culture's date separator.
                        Case 12
                            'スラッシュ-有-スペース有
                            qDteRet = Now.ToString("yyyy/ M/ d")
                        Case 13
                            'スラッシュ-有-スペース無
                            qDteRet = Now.ToString("yyyy/M/d")
                        Case 21
                            '漢字-有-月日ゼロ詰
                            qDteRet = Now.ToString("yyyy年MM月dd日")
                        Case 22
                            '漢字-有-月日スペース
                            qDteRet = Now.ToString("yyyy年 M月 d日")
                        Case 23
                            '漢字-有-月日スペース無
                            qDteRet = Now.ToString("yyyy年M月d日")

                        Case Else
                            'スラッシュ-有-ゼロ詰
                            qDteRet = Now.ToString("yyyy/MM/dd")
                    End Select
                End If

            Case 10000101 To 99991231
                '日分解
                nYear = nDte \ 10000
                nMonth = (nDte Mod 10000) \ 100
                nDay = nDte Mod 100
                tme = New DateTime(nYear, nMonth, nDay)

                If bEra Then
                    '**和暦
                    Select Case nSty
                        Case 12
                            'スラッシュ-有-スペース有
                            qDteRet = tme.ToString("ggyy/ M/ d", jpci)
                        Case 13
                            'スラッシュ-有-スペース無
                            qDteRet = tme.ToString("ggyy/M/d", jpci)
                        Case 21
                            '漢字-有-月日ゼロ詰
                            qDteRet = tme.ToString("ggyy年MM月dd日", jpci)
                        Case 22
                            '漢字-有-月日スペース
                            qDteRet = tme.ToString("ggyy年 M月 d日", jpci)
                        Case 23
                            '漢字-有-月日スペース無
                            qDteRet = tme.ToString("ggyy年M月d日", jpci)

                        Case Else
                            'スラッシュ-有-ゼロ詰
                            qDteRet = tme.ToString("ggyy/MM/dd", jpci)
                    End Select
                Else
                    '**西暦
                    Select Case nSty
                        Case 12
                            'スラッシュ-有-スペース有
                            qDteRet = tme.ToString("yyyy/ M/ d")
                        Case 13
                            'スラッシュ-有-スペース無
                            qDteRet = tme.ToString("yyyy/M/d")
                        Case 21
                            '漢字-有-月日ゼロ詰
                            qDteRet = tme.ToString("yyyy年MM月dd日")
                        Case 22
                            '漢字-有-月日スペース
                            qDteRet = tme.ToString("yyyy年 M月 d日")
                        Case 23
                            '漢字-有-月日スペース無
                            qDteRet = tme.ToString("yyyy年M月d日")

                        Case Else
                            'スラッシュ-有-ゼロ詰
                            qDteRet = tme.ToString("yyyy/MM/dd")
                    End Select
                End If

            Case Else
                '異常・空白返却

        End Select

        Return qDteRet '処理結果返却

    End Function
    ''' <summary>
    ''' The file test runs first. Both Exists calls return False instead of throwing for a path they
    ''' cannot check, so an inaccessible path also gives "".
    ''' </summary>
    Public Function GetPathKind(ByVal qChk As String) As String
        'Ver103 ファイルとフォルダの判定
        '返却:""=該当無し fil=ファイル fol=フォルダ

        GetPathKind = ""

        If System.IO.File.Exists(qChk) Then
            GetPathKind = "fil"
        Else
            If System.IO.Directory.Exists(qChk) Then
                GetPathKind = "fol"
            End If
        End If

    End Function
    ''' <summary>
    ''' Shows a folder picker with qPth preselected and returns the chosen path, or "" when the
    ''' dialog closes without OK. The dialog is disposed before returning.
    ''' </summary>
    Public Function q_FolRef(ByVal qMsg As String, ByVal qPth As String, ByVal bBtnNew As Boolean) As String

        Dim qRetFol As String = "" 'フォルダ
        Dim fbdFld As New FolderBrowserDialog

        With fbdFld
            '説明文
            .Description = qMsg

            '新しいフォルダボタン有
            .ShowNewFolderButton = bBtnNew

            '初期値
            .SelectedPath = qPth

            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                'OK押下
                'qRetFolに選択したフォルダ名を返す
                qRetFol = .SelectedPath

            End If
            .Dispose()
        End With

        Return qRetFol

    End Function

End Module
