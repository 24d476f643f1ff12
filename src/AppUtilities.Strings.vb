Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Partial Module AppUtilities

#Region " 構造体 "
    ''' <summary>
    ''' ダイアログ呼出用構造体
    ''' </summary>
    Public Structure MsbStr

        ''' <summary>
        ''' 種類
        ''' </summary>
        Public Kind As Integer
        ''' <summary>
        ''' メッセージ文字列
        ''' </summary>
        Public qMsg As String
        ''' <summary>
        ''' タイトル文字列
        ''' </summary>
        Public qTtl As String
        ''' <summary>
        ''' 継続タイマー値
        ''' </summary>
        Public Time As Integer
        ''' <summary>
        ''' フォーカス位置
        ''' </summary>
        Public bFocYes As Boolean
        ''' <summary>
        ''' 戻り値
        ''' </summary>
        Public Result As Integer
    End Structure

    ''' <summary>
    ''' 構造体 FILETIME
    ''' </summary>
    ''' <remarks>
    ''' WIN32API を使って、現在、日付けをセットするのに使用
    ''' </remarks>
    Public Structure FILETIME
        ''' <summary>
        ''' Low and high 32-bit halves of the 64-bit Win32 FILETIME count of 100-nanosecond
        ''' intervals; the fields are signed, so the low half can read as negative and must be
        ''' treated as unsigned when the two are joined.
        ''' </summary>
        Public dwLowDateTime As Integer
        Public dwHighDateTime As Integer
    End Structure

#End Region

#Region " キーデータ "

#End Region

    ''' <summary>
    ''' 画像イメージBase64データ作成
    ''' </summary>
    ''' <param name="oImg">イメージオブジェクト</param>
    ''' <returns>イメージBase64文字列</returns>
    Public Function q_ImgBase64(ByVal oImg As System.Drawing.Image) As String

        ' Stays empty when conversion fails, because the Catch below swallows every exception, so
        ' callers see an empty string instead of an error.
        Dim qBse As String = ""

        Try

            '画像イメージを Base64 に変換
            Dim oIC As New ImageConverter
            ' ImageConverter serialises the image to a byte array in its own stored format, and
            ' that byte array is what gets encoded as Base64.
            Dim bAry() As Byte = CType(oIC.ConvertTo(oImg, GetType(Byte())), Byte())
            qBse = System.Convert.ToBase64String(bAry)

        Catch ex As Exception
        End Try

        Return qBse

    End Function

    ''' <summary>
    ''' 文字列の指定位置から任意文字数を取得する
    ''' </summary>
    ''' <param name="qTxt">文字列</param>
    ''' <param name="nStt">開始文字位置</param>
    ''' <param name="nLen">文字数</param>
    ''' <returns>文字列</returns>
    Public Function q_Mid(ByVal qTxt As String, _
                          ByVal nStt As Integer, _
                          ByVal nLen As Integer) As String

        ' Returned unchanged as an empty string when the Substring below throws, for example when
        ' nStt is below 1 or past the end of qTxt.
        Dim qRet As String = ""

        Try

            ' Clamps the count so the slice never runs past the end: q_Mid("ABCDE", 4, 5) trims
            ' nLen to 5 - 3 = 2 and returns "DE".
            If nLen > qTxt.Length - (nStt - 1) Then nLen = qTxt.Length - (nStt - 1)
            ' nStt is 1-based like the VB Mid function, so it is shifted by one for the 0-based
            ' Substring.
            qRet = qTxt.Substring(nStt - 1, nLen)

        Catch ex As Exception
        End Try

        Return qRet

    End Function
    ''' <summary>
    ''' 文字列の指位置の任意バイト(文字幅単位)数を取得する
    ''' </summary>
    ''' <param name="qTxt">文字列</param>
    ''' <param name="nStt">開始文字幅位置</param>
    ''' <param name="nLenB">文字幅数</param>
    ''' <returns>文字列</returns>
    Public Function q_MidB(ByVal qTxt As String, _
                           ByVal nStt As Integer, _
                           ByVal nLenB As Integer) As String

        Dim nCnt As Integer = 0
        Dim bytA() As Byte
        Dim oEnc As System.Text.Encoding
        Dim qRet As String = ""

        '切出し可能文字幅数
        nCnt = n_LenB(qTxt) - nStt + 1
        ' Takes the smaller of the requested width and the width left after the start position, so
        ' a positive nLenB never reads past the end.
        If nCnt > nLenB Then nCnt = nLenB

        ' Positions and counts are Shift_JIS byte offsets, so a full-width character takes two
        ' units here and a half-width one takes one.
        oEnc = System.Text.Encoding.GetEncoding("Shift_JIS")
        bytA = oEnc.GetBytes(qTxt)

        ' There is no Try here, so a start or count outside the byte array raises from GetString
        ' to the caller.
        Select Case nLenB
            Case Is > 0
                '指定数がある場合
                qRet = oEnc.GetString(bytA, nStt - 1, nCnt)
            ' Zero or negative nLenB means no width was given, and everything from the start byte
            ' to the end of the encoded text is returned.
            Case Else
                '指定数がない場合
                qRet = oEnc.GetString(bytA, nStt - 1, bytA.Length - nStt + 1)
        End Select

        Return qRet

    End Function

    ''' <summary>
    ''' 現在の連番文字列体系による次の番号を返却
    ''' </summary>
    ''' <param name="qNbrNow">現在の番号</param>
    ''' <returns>次の番号</returns>
    Public Function IncrementCode(ByVal qNbrNow As String) As String

        ' Works from the rightmost character leftwards like an odometer: characters at the top of
        ' their range roll over and carry left, and the first character that can simply step up
        ' ends the scan.
        Dim nAsc As Integer = 0  '番号一字 Asc
        Dim nLen As Integer = 0  '番号レングス
        Dim qOne As String = ""  '番号一字
        Dim qTyp As String = ""  '番号型(num:数字型／upp:英大文字型／low:英小文字型)
        Dim qLft As String = ""  '番号左(巻き上がり)
        Dim qNxt As String = ""  '次の番号

        ' Blank or whitespace-only input starts the sequence at "1".
        If qNbrNow.Trim = "" Then
            qNxt = "1"
        Else
            '末尾一字づつループ
            nLen = qNbrNow.Length
            ' qLft gathers the rolled-over or untouched characters to the right of the current
            ' position, in their original order.
            Do While nLen >= 1
                qOne = q_StrMid(qNbrNow, nLen, 1)
                nAsc = Asc(qOne)
                Select Case nAsc
                    ' 0-8, A-Y and a-y step to the next character with no carry, so "A9" gives
                    ' "B0" and "AB" gives "AC".
                    Case 48 To 56, _
                         65 To 89, _
                         97 To 121
                        'その文字種の次の文字にする場合
                        qNxt = q_StrLft(qNbrNow, nLen - 1) & Chr(nAsc + 1) & qLft
                        qTyp = "end"
                        Exit Do
                    ' A 9 wraps to 0 and carries; qTyp records the kind of the leftmost wrapped
                    ' character so an overflowing code can grow by one place.
                    Case 57
                        '数字型(0=48) 9=57
                        qLft = "0" & qLft
                        qTyp = "num"
                    Case 90
                        '英大文字型(A=65) Z=90
                        qLft = "A" & qLft
                        qTyp = "upp"
                    Case 122
                        '英小文字型(a=97) z=122
                        qLft = "a" & qLft
                        qTyp = "low"
                    ' Any other character, such as a hyphen, is kept as it is and the carry passes
                    ' over it: "9-" gives "10-".
                    Case Else
                        qLft = qOne & qLft
                End Select
                nLen += -1
            Loop
            '次の番号を設定
            Select Case qTyp
                ' The scan found a character that could step up, so qNxt is already complete.
                Case "end"
                ' Every character was a carry or a separator, so a new leading place is added:
                ' "99" gives "100", "Z9" gives "AA0" and "zz" gives "aaa".
                Case "num"
                    qNxt = "1" & qLft
                Case "upp"
                    qNxt = "A" & qLft
                Case "low"
                    qNxt = "a" & qLft
                ' Only separators were seen, so the code comes back unchanged.
                Case Else
                    qNxt = qLft
            End Select
        End If
        Return qNxt
    End Function

    ''' <summary>
    ''' 数値編集形式作成
    ''' </summary>
    ''' <param name="bCma">コンマ表示有無</param>
    ''' <param name="bZero">高位ゼロ表示有無</param>
    ''' <param name="nKtaI">整数部桁数</param>
    ''' <param name="nKtaD">小数部桁数</param>
    ''' <param name="jNum">数値</param>
    ''' <returns>数値編集後文字列</returns>
    Public Function FormatNumber(ByVal bCma As Boolean, _
                                 ByVal bZero As Boolean, _
                                 ByVal nKtaI As Integer, _
                                 ByVal nKtaD As Integer, _
                                 ByVal jNum As Decimal) As String

        ' Builds a Format pattern from the digit counts and applies it: with commas, zero display,
        ' 5 integer digits and 2 decimals, the pattern becomes "##,##0.00" and 1234.5 comes out as
        ' "1,234.50".
        Dim qFmt As String = ""
        Dim qRet As String = ""

        '編集形式
        If bCma = True Then
            ' Each listed count gives a pattern of exactly that many placeholders with a comma
            ' every three digits; a count that is not listed, such as 0, 10, 17 or a negative,
            ' falls to the default pattern.
            Select Case nKtaI
                Case 1
                    qFmt = "#"
                Case 2
                    qFmt = "##"
                Case 3
                    qFmt = "###"
                Case 4
                    qFmt = "#,###"
                Case 5
                    qFmt = "##,###"
                Case 6
                    qFmt = "###,###"
                Case 7
                    qFmt = "#,###,###"
                Case 8
                    qFmt = "##,###,###"
                Case 9
                    qFmt = "###,###,###"
                Case 11
                    qFmt = "##,###,###,###"
                Case 12
                    qFmt = "###,###,###,###"
                Case 13
                    qFmt = "#,###,###,###,###"
                Case 14
                    qFmt = "##,###,###,###,###"
                Case 15
                    qFmt = "###,###,###,###,###"
                Case 16
                    qFmt = "#,###,###,###,###,###"
                ' Default pattern used for any integer digit count not matched above.
                Case Else
                    qFmt = "#,###,###,###"
            End Select
        Else
            Select Case nKtaI
                Case 1
                    qFmt = "#"
                Case 2
                    qFmt = "##"
                Case 3
                    qFmt = "###"
                Case 4
                    qFmt = "####"
                Case 5
                    qFmt = "#####"
                Case 6
                    qFmt = "######"
                Case 7
                    qFmt = "#######"
                Case 8
                    qFmt = "########"
                Case 9
                    qFmt = "#########"
                Case 11
                    qFmt = "###########"
                Case 12
                    qFmt = "############"
                Case 13
                    qFmt = "#############"
                Case 14
                    qFmt = "##############"
                Case 15
                    qFmt = "###############"
                Case 16
                    qFmt = "################"
                Case Else
                    qFmt = "##########"
            End Select
        End If
        ' Only the last integer placeholder becomes 0, so values below 1 still show a leading zero
        ' ("0.50") while higher places stay blank.
        If bZero = True Then
            qFmt = Left(qFmt, Len(qFmt) - 1) & "0"
        End If

        ' A decimal count outside 1-4 adds no decimal part to the pattern, whichever branch is
        ' taken.
        If bZero = True Then
            '0表示
            Select Case nKtaD
                Case 1
                    qFmt = qFmt & ".0"
                Case 2
                    qFmt = qFmt & ".00"
                Case 3
                    qFmt = qFmt & ".000"
                Case 4
                    qFmt = qFmt & ".0000"
            End Select
        Else
            '部分的0表示
            Select Case nKtaD
                Case 1
                    qFmt = qFmt & ".#"
                Case 2
                    qFmt = qFmt & ".##"
                Case 3
                    qFmt = qFmt & ".###"
                Case 4
                    qFmt = qFmt & ".####"
            End Select
        End If
        '数値編集した値をセット
        qRet = Format(jNum, qFmt)

        Return qRet

    End Function

    ''' <summary>
    ''' オペレーティングシステム返却
    ''' </summary>
    ''' <param name="jRetVer">返却 オペレーティングバージョン</param>
    ''' <returns>オペレーティングシステム</returns>
    Public Function GetWindowsVersion(Optional ByRef jRetVer As Decimal = 0) As String

        ' Maps Environment.OSVersion to a short label: "old", "xp", "vista", "7", "8", "8.1",
        ' "new", or "out" for a platform that is not Win32NT.
        Dim oVer As Version
        Dim qRet As String = ""
        Dim nOpeMjr As Integer  'メジャーバージョン
        Dim nOpeMnr As Integer  'マイナーバージョン

        With System.Environment.OSVersion
            Select Case .Platform
                Case PlatformID.Win32NT
                    'Windows XP
                    '  Platform プロパティ値 : System.Environment.OSVersion.Platform.Win32NT
                    '  Version プロパティ値  : System.Environment.OSVersion.Version.Major   = 5
                    '                          System.Environment.OSVersion.Version.Minor   = 1
                    'Windows Server 2003
                    '  Platform プロパティ値 : System.Environment.OSVersion.Platform.Win32NT
                    '  Version プロパティ値  : System.Environment.OSVersion.Version.Major   = 5
                    '                          System.Environment.OSVersion.Version.Minor   = 2
                    'Windows Vista
                    '  Platform プロパティ値 : System.Environment.OSVersion.Platform.Win32NT
                    '  Version プロパティ値  : System.Environment.OSVersion.Version.Major   = 6
                    '                          System.Environment.OSVersion.Version.Minor   = 0
                    'Windows 7
                    '  Platform プロパティ値 : System.Environment.OSVersion.Platform.Win32NT
                    '  Version プロパティ値  : System.Environment.OSVersion.Version.Major   = 6
                    '                          System.Environment.OSVersion.Version.Minor   = 1
                    oVer = .Version
                    ' The optional ByRef output receives major.minor as a decimal, for example
                    ' 6.1, and is written only on the Win32NT branch.
                    jRetVer = CDec(oVer.Major.ToString & "." & oVer.Minor.ToString)
                    nOpeMjr = oVer.Major   'メジャーバージョン
                    ' Major 4 or lower is "old" and anything above 6 is "new"; only majors 5 and 6
                    ' are split further by minor version.
                    Select Case nOpeMjr
                        Case Is <= 4
                            qRet = "old"
                        Case 5
                            nOpeMnr = oVer.Minor   'マイナーバージョン
                            ' Minor 1 and 2 both map to "xp"; a minor above 2 under major 5
                            ' matches no case and leaves the result empty.
                            Select Case nOpeMnr
                                Case Is < 1
                                    qRet = "old"
                                Case 1
                                    qRet = "xp"
                                Case 2
                                    qRet = "xp"
                            End Select
                        Case 6
                            nOpeMnr = oVer.Minor   'マイナーバージョン
                            Select Case nOpeMnr
                                Case 0
                                    qRet = "vista"
                                Case 1
                                    qRet = "7"
                                Case 2
                                    qRet = "8"
                                Case 3
                                    qRet = "8.1"
                                Case Is > 3
                                    qRet = "new"
                            End Select
                        Case Is > 6
                            qRet = "new"
                    End Select
                ' Any platform other than Win32NT returns "out" and leaves jRetVer at the caller's
                ' value.
                Case Else
                    qRet = "out"
            End Select
        End With

        Return qRet

    End Function

    ''' <summary>
    ''' 郵便番号のバーコード文字列作成
    ''' （末尾４桁＋番地ハイフン等）
    ''' </summary>
    ''' <param name="qZip">郵便番号</param>
    ''' <param name="qAdr">住所</param>
    ''' <returns>バーコード文字列（最大20文字）</returns>
    Public Function q_PostBcd(ByVal qZip As String, _
                              ByVal qAdr As String) As String

        ' Builds a postal barcode string in stages: digits of the postcode, then the address
        ' reduced to digits, single letters and hyphens. For postcode "123-4567" and address
        ' "3丁目5番地12号" the stages give "1234567" and "3-5-12", joined as "12345673-5-12".
        Dim bFP As Boolean = False
        Dim nW As Integer = 0
        Dim nP As Integer = 0
        Dim qR As String = ""
        Dim qC As String = ""
        Dim qBef As String = ""
        Dim qPst As String = ""
        Dim qBcd As String = ""
        Dim qRet As String = ""

        '郵便番号（数字のみ）
        qPst = StrConv(qZip, vbNarrow)
        ' Keeps only the ASCII digits of the narrowed postcode, which removes its hyphen and any
        ' other characters.
        For nW = 1 To qPst.Length
            qC = q_StrMid(qPst, nW, 1)
            Select Case Asc(qC)
                Case 48 To 57
                    qBcd &= qC
                Case Else
            End Select
        Next
        qPst = qBcd

        '住所（数字、大文字英字、- を残し、&、/、･、.、､ は除去、その他は空白）
        qBef = StrConv(qAdr.Trim.ToUpper, vbNarrow)
        qBcd = ""
        ' First address pass: after trimming, upper-casing and narrowing, digits, hyphens and A-Z
        ' stay, the listed punctuation is dropped, and every other character, including kanji,
        ' becomes a space.
        For nW = 1 To qBef.Length
            qC = q_StrMid(qBef, nW, 1)
            Select Case Asc(qC)
                Case 48 To 57, 45, 65 To 90
                    qBcd &= qC
                ' These separators are removed outright instead of becoming spaces, so "1.2" joins
                ' to "12" and is not split into "1-2".
                Case 38, 47, Asc("･"), 46, Asc("､")
                Case Else
                    qBcd &= " "
            End Select
        Next
        qBef = qBcd
        '丁、番地目、号
        qBcd = ""
        ' Second pass: digits and hyphens are kept, every remaining space becomes a hyphen, and
        ' letters are handled case by case below.
        For nW = 1 To qBef.Length
            qC = q_StrMid(qBef, nW, 1)
            Select Case Asc(qC)
                Case 48 To 57, 45
                    qBcd &= qC
                Case 65 To 90
                    ' A letter in the last position is dropped, because the body below runs only
                    ' when another character follows.
                    If Not nW = qBef.Length Then
                        qR = qC
                        bFP = True
                        If nW >= qBef.Length Then bFP = False
                        ' An F directly after a digit is written as a hyphen, so "5F3" becomes
                        ' "5-3".
                        If qC = "F" Then
                            If nW > 1 Then
                                Select Case Asc(q_StrMid(qBef, nW - 1, 1))
                                    Case 48 To 57
                                        '数字の後の F は、ハイフン
                                        bFP = False
                                        qBcd &= "-"
                                End Select
                            End If
                        End If
                        ' A single letter followed by a non-letter is kept ("2A3" stays "2A3"); a
                        ' run of two or more letters is skipped and nothing from it is appended.
                        If bFP = True Then
                            Select Case Asc(q_StrMid(qBef, nW + 1, 1))
                                Case 65 To 90
                                    ' Scans to the end of the letter run; qR ends up as the last
                                    ' letter of the run but is not written.
                                    For nP = (nW + 1) To qBef.Length
                                        Select Case Asc(q_StrMid(qBef, nP, 1))
                                            Case 65 To 90
                                                qR = q_StrMid(qBef, nP, 1)
                                            Case Else
                                                ' Sets nW one before the first non-letter, because
                                                ' the Next adds one, so the outer loop resumes on
                                                ' that character.
                                                nW = nP - 1  'ループへセットされる分もあるので -1
                                                Exit For
                                        End Select
                                    Next
                                Case Else
                                    qBcd &= qR
                            End Select
                        End If
                    End If
                ' Spaces left by the first pass become hyphens here, so "3  5" becomes "3--5"
                ' before the hyphens are merged.
                Case Else
                    qBcd &= "-"
            End Select
        Next
        qBef = qBcd
        '連続するハイフンをまとめる
        qBcd = ""
        ' Third pass: leading hyphens are dropped and any run of hyphens is merged into one, so
        ' "3--5--12-" becomes "3-5-12-".
        For nW = 1 To qBef.Length
            qC = q_StrMid(qBef, nW, 1)
            Select Case Asc(qC)
                ' A hyphen is written only when the output is non-empty and does not already end
                ' in a hyphen.
                Case 45
                    Select Case qBcd
                        Case ""
                        Case Else
                            If q_StrRit(qBcd, 1) <> "-" Then qBcd &= qC
                    End Select
                Case 65 To 90
                    qBcd &= qC
                Case Else
                    qBcd &= qC
            End Select
        Next
        qBef = qBcd
        '英字の前後のハイフンを取り除く
        qBcd = ""
        ' Fourth pass: removes a hyphen on either side of a letter, so "12-A-3" becomes "12A3".
        For nW = 1 To qBef.Length
            qC = q_StrMid(qBef, nW, 1)
            Select Case Asc(qC)
                Case 65 To 90
                    ' The hyphen before a letter is removed only when at least two characters have
                    ' been built, so one-character output is never touched.
                    If qBcd.Length > 1 Then
                        If q_StrMid(qBcd, qBcd.Length, 1) = "-" Then qBcd = q_StrLft(qBcd, qBcd.Length - 1)
                    End If
                    ' Skips a hyphen right after the letter by moving the loop index past it.
                    If nW < qBef.Length Then
                        If q_StrMid(qBef, nW + 1, 1) = "-" Then nW += 1
                    End If
                    qBcd &= qC
                Case Else
                    qBcd &= qC
            End Select
        Next
        ' A trailing hyphen left by trailing kanji or spaces is removed.
        If q_StrRit(qBcd, 1) = "-" Then qBcd = q_StrLft(qBcd, qBcd.Length - 1)
        ' The postcode digits come first, with no separator before the address part.
        qRet = qPst & qBcd
        ' The result is cut to at most 20 characters, so the end of a long address part is lost.
        If qRet.Length > 20 Then qRet = q_StrLft(qRet, 20)

        Return qRet

    End Function

    ''' <summary>
    ''' パスからフォルダパスのみを取得
    ''' </summary>
    ''' <param name="qPthFil">ファイル名を含むパス</param>
    ''' <returns>フォルダパス</returns>
    Public Function GetParentDirectory(ByVal qPthFil As String) As String

        ' Empty when GetParent throws on an invalid path, and also for a root path, where
        ' GetParent returns Nothing and reading FullName fails inside the Try.
        Dim qRet As String = ""
        Dim oRet As System.IO.DirectoryInfo  '返却された親における DirectoryInfo クラスのインスタンス

        Try

            oRet = System.IO.Directory.GetParent(qPthFil)
            qRet = oRet.FullName

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' password 復号
    ''' </summary>
    ''' <param name="qDec">暗号データ</param>
    ''' <param name="bRetErr">戻り値エラーの場合 True セット</param>
    ''' <returns>復号データ</returns>
    Public Function q_PwdDec(ByVal qDec As String, ByRef bRetErr As Boolean) As String

        ' Stays empty on any failure, because it is set only after the whole stream has been read,
        ' and bRetErr is then True.
        Dim qRet As String = ""

        'エラーなし（初期値）
        bRetErr = False

        Try

            ' Must match the key that EncryptPassword uses; otherwise decryption fails or gives
            ' other text.
            Dim qKey As String = z0PwdKey   'キーデータ 

            'キーデータをバイト配列へ
            Dim bytPWd() As Byte = System.Text.Encoding.UTF8.GetBytes(qKey)

            'DESCryptoServiceProviderオブジェクトの作成
            Dim oDes As New DESCryptoServiceProvider
            'キーの設定
            With oDes
                ' Key and IV both come from the same key bytes, fitted to the provider's sizes by
                ' byt_ResizeAryA, exactly as in EncryptPassword, so the two methods round-trip.
                .Key = byt_ResizeAryA(.Key.Length, bytPWd)
                .IV = byt_ResizeAryA(.IV.Length, bytPWd)
            End With

            '暗号データを text->byte へ
            Dim bytDec() As Byte = System.Convert.FromBase64String(qDec)

            'メモリストリームの作成
            Dim oMs As New System.IO.MemoryStream(bytDec)

            '復号化
            Dim oDec As ICryptoTransform = oDes.CreateDecryptor()
            ' Input is Base64 ciphertext as produced by EncryptPassword; a bad Base64 string or
            ' wrong padding throws and sets bRetErr.
            Dim oCs As New CryptoStream(oMs, oDec, CryptoStreamMode.Read)
            Dim oSw As New StreamReader(oCs, System.Text.Encoding.UTF8)
            ' The plaintext bytes are read back as UTF-8, the same encoding EncryptPassword used
            ' when it wrote them.
            qRet = oSw.ReadToEnd()

            '閉じる
            oSw.Close()
            oCs.Close()
            oMs.Close()

        Catch ex As Exception
            '異常セット
            bRetErr = True
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' password 暗号化
    ''' </summary>
    ''' <param name="qEnc">平文</param>
    ''' <param name="bRetErr">戻り値エラーの場合 True セット</param>
    ''' <returns>暗号データ</returns>
    Public Function EncryptPassword(ByVal qEnc As String, ByRef bRetErr As Boolean) As String

        ' Stays empty on failure, with bRetErr set True; on success it holds the Base64 text of
        ' the DES ciphertext.
        Dim qRet As String = ""

        'エラーなし（初期値）
        bRetErr = False

        Try

            '文字列を暗号化する（バイト配列へ例：文字->utf-8文字コード）
            Dim bytPln As Byte() = System.Text.Encoding.UTF8.GetBytes(qEnc)

            ' The key must be the same one q_PwdDec reads, or the output cannot be decrypted by
            ' it.
            Dim qKey As String = z0PwdKey   'キーデータ 

            'キーデータをバイト配列へ
            Dim bytPWd() As Byte = System.Text.Encoding.UTF8.GetBytes(qKey)

            'DESCryptoServiceProviderオブジェクトの作成
            Dim oDes As New DESCryptoServiceProvider
            'キーの設定
            With oDes
                ' Key and IV are built the same way as in q_PwdDec; changing either one breaks
                ' decryption of values already stored.
                .Key = byt_ResizeAryA(.Key.Length, bytPWd)
                .IV = byt_ResizeAryA(.IV.Length, bytPWd)
            End With

            'メモリストリームとCryptoStreamの作成
            Dim oMs As New System.IO.MemoryStream()
            Dim oEnc As ICryptoTransform = oDes.CreateEncryptor()
            ' Write mode pushes the plaintext through the encryptor into the MemoryStream.
            Dim oCs As New CryptoStream(oMs, oEnc, CryptoStreamMode.Write)

            'データを書き込む
            With oCs
                .Write(bytPln, 0, bytPln.Length)
                ' FlushFinalBlock writes the padded last block; without it the final bytes would
                ' be missing from the array read below.
                .FlushFinalBlock()
            End With
            ' The ciphertext is read from the MemoryStream after flushing and before the streams
            ' are closed.
            Dim bytEncd() As Byte = oMs.ToArray()

            '閉じる
            oCs.Close()
            oMs.Close()

            'BASE64でテキスト形式に
            qRet = System.Convert.ToBase64String(bytEncd)

        Catch ex As Exception
            '異常セット
            bRetErr = True
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' パスから関連付けられたアプリケーションパスを取得
    ''' </summary>
    ''' <param name="qPthFil">パス</param>
    ''' <returns>関連付けられたアプリケーションパス</returns>
    Public Function q_RefFil(ByVal qPthFil As String) As String

        ' Stays empty when no application is associated or the call fails.
        Dim qRet As String = ""
        Dim oRet As StringBuilder
        Dim nRet As Integer

        Try

            ' A 255-character buffer receives the executable path from FindExecutable.
            oRet = New StringBuilder(255)
            ' The path is taken only when the return value is greater than 32; any other value
            ' leaves the result empty.
            nRet = FindExecutable(qPthFil, Nothing, oRet)

            '結果取得
            If nRet > 32 Then qRet = oRet.ToString

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列内のアポストロフィを全角アポストロフィに置換
    ''' </summary>
    ''' <param name="qStr">文字列</param>
    ''' <returns>置換後文字列</returns>
    Public Function ReplaceApostrophes(ByVal qStr As String) As String

        ' Nothing and "" both compare equal to vbNullString in a VB Select Case, so both give an
        ' empty string and Replace is never called on Nothing.
        Dim qRet As String = ""
        Dim qTyp As String = ""

        qTyp = qStr

        Select Case qTyp
            Case vbNullString
                qRet = ""
            Case Else

                'アポストロフィを全角アポストロフィに置換（※"'"は”’”）
                qRet = qStr.Replace("'", "’")

        End Select

        Return qRet

    End Function

    ''' <summary>
    ''' SQL LIKE文字列チェック処理
    ''' </summary>
    ''' <param name="qBas">元データ</param>
    ''' <returns>ワイルドカード文字を待避した文字列</returns>
    Public Function q_SqlWld(ByVal qBas As String) As String

        Dim qRet As String = ""

        ' "[" is escaped first so that the brackets added around "_" and "%" are not escaped
        ' again: "50%_a[" becomes "50%_a[[]", then "50%[_]a[[]", then "50[%][_]a[[]".
        qRet = qBas

        '"["、"_"、"%"を対象とする文字列待避

        qRet = qRet.Replace("[", "[[]")
        qRet = qRet.Replace("_", "[_]")
        qRet = qRet.Replace("%", "[%]")

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列連結
    ''' </summary>
    ''' <param name="qTxt">文字列</param>
    ''' <param name="qAdd">連結文字列</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>処理後の文字列</returns>
    Public Function q_StrAdd(ByVal qTxt As String, _
                             ByVal qAdd As String, _
                             Optional ByVal nSiz As Integer = 0) As String

        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        ' Joins the two strings; nSiz only presets the builder capacity, and a longer result still
        ' grows the buffer. Any exception gives "".
        Try

            '処理
            oBuf = New StringBuilder
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                '連結
                .Append(qTxt)
                .Append(qAdd)
                '結果取得
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列削除
    ''' </summary>
    ''' <param name="qTxt">対象文字列</param>
    ''' <param name="nStt">削除開始位置</param>
    ''' <param name="nLen">削除文字数</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>処理後の文字列</returns>
    Public Function q_StrDel(ByVal qTxt As String, _
                             ByVal nStt As Integer, _
                             ByVal nLen As Integer, _
                             Optional ByVal nSiz As Integer = 0) As String

        Dim nLX As Integer = 0
        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        Try

            '処理
            oBuf = New StringBuilder
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                '文字列セット
                .Append(qTxt)
                'レングス取得
                nLX = .Length
                'スタート位置チェック
                If nStt >= 1 And nStt + nLen <= nLX + 1 Then
                    ' Removal runs only when nStt is at least 1 and the range fits within the
                    ' text; otherwise the text comes back unchanged. q_StrDel("ABCDE", 2, 3) gives
                    ' "AE", and a negative count throws inside Remove, giving "".
                    .Remove(nStt - 1, nLen)
                End If
                '結果取得
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列挿入
    ''' </summary>
    ''' <param name="qTxt">対象文字列</param>
    ''' <param name="nIns">挿入位置</param>
    ''' <param name="qIns">挿入文字列</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>処理後の文字列</returns>
    Public Function q_StrIns(ByVal qTxt As String, _
                             ByVal nIns As Integer, _
                             ByVal qIns As String, _
                             Optional ByVal nSiz As Integer = 0) As String

        Dim nLX As Integer = 0
        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        Try

            '処理
            oBuf = New StringBuilder
            ' Clamps the 1-based position to 1 through length+1, so q_StrIns("ABC", 9, "X")
            ' appends and gives "ABCX", and a position of 0 or less inserts at the front.
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                '挿入位置 1 以下は、1 に
                If nIns < 1 Then nIns = 1
                '文字列セット
                .Append(qTxt)
                'レングス取得
                nLX = .Length
                '挿入位置
                If nIns > nLX + 1 Then nIns = nLX + 1
                '文字列挿入
                .Insert(nIns - 1, qIns)
                '結果取得
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列左側抽出
    ''' </summary>
    ''' <param name="qTxt">対象文字列</param>
    ''' <param name="nLen">文字数</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>抽出文字列</returns>
    Public Function q_StrLft(ByVal qTxt As String, _
                             ByVal nLen As Integer, _
                             Optional ByVal nSiz As Integer = 0) As String

        Dim nLX As Integer = 0
        Dim nRet As Integer = 0
        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        Try

            oBuf = New StringBuilder
            ' Removes everything after the first nLen characters: q_StrLft("ABCDE", 2) gives "AB";
            ' nLen at or above the length returns the whole text, and a negative nLen throws
            ' inside Remove, giving "".
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                '文字列セット
                .Append(qTxt)
                'レングス取得
                nLX = .Length
                '削除文字数
                nRet = nLX - nLen
                '文字列削除
                If nRet > 0 Then .Remove(nLen, nRet)
                '結果取得
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列任意位置・任意数抽出
    ''' </summary>
    ''' <param name="qTxt">対象文字列</param>
    ''' <param name="nStt">開始位置</param>
    ''' <param name="nLen">文字数</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>抽出文字列</returns>
    Public Function q_StrMid(ByVal qTxt As String, _
                             ByVal nStt As Integer, _
                             ByVal nLen As Integer, _
                             Optional ByVal nSiz As Integer = 0) As String

        Dim nLX As Integer = 0
        Dim nRet As Integer = 0
        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        Try

            oBuf = New StringBuilder
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                ' A start below 1 is treated as 1. The right side is cut first and then the left:
                ' q_StrMid("ABCDEF", 2, 3) removes 2 from index 4 to give "ABCD", then 1 from the
                ' front to give "BCD".
                If nStt < 1 Then nStt = 1
                .Append(qTxt)
                'レングス取得
                nLX = .Length
                '削除文字数セット
                nRet = nLX - (nStt + nLen - 1)
                '削除（右側）
                If nRet > 0 Then .Remove(nStt + nLen - 1, nRet)
                '削除（左側）
                .Remove(0, nStt - 1)
                ' A start beyond the length makes the left Remove throw, so the Catch returns "";
                ' IncrementCode and q_PostBcd call this for single characters within range.
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列右側抽出
    ''' </summary>
    ''' <param name="qTxt">対象文字列</param>
    ''' <param name="nLen">文字数</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>抽出文字列</returns>
    Public Function q_StrRit(ByVal qTxt As String, _
                             ByVal nLen As Integer, _
                             Optional ByVal nSiz As Integer = 0) As String

        Dim nLX As Integer = 0
        Dim nRet As Integer = 0
        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        Try

            oBuf = New StringBuilder
            ' Removes leading characters until nLen remain: q_StrRit("ABCDE", 2) gives "DE", and
            ' an empty string gives "", which q_PostBcd uses as "does not end in a hyphen".
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                '文字列セット
                .Append(qTxt)
                'レングス取得
                nLX = .Length
                '削除文字数セット
                nRet = nLX - nLen
                '文字列削除
                If nRet > 0 Then .Remove(0, nRet)
                '結果取得
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列置換
    ''' </summary>
    ''' <param name="qTxt">文字列</param>
    ''' <param name="qBef">置換前文字列</param>
    ''' <param name="qAft">置換後文字列</param>
    ''' <param name="nSiz">サイズ</param>
    ''' <returns>処理後の文字列</returns>
    Public Function q_StrRpl(ByVal qTxt As String, _
                             ByVal qBef As String, _
                             ByVal qAft As String, _
                             Optional ByVal nSiz As Integer = 0) As String

        ' StringBuilder.Replace throws for an empty or Nothing search string, and the Catch then
        ' returns "" instead of the original text.
        Dim qRet As String = ""
        Dim oBuf As StringBuilder

        Try

            '処理
            oBuf = New StringBuilder
            With oBuf
                'サイズ指定
                If nSiz > 0 Then .Capacity = nSiz
                '置換
                .Append(qTxt)
                .Replace(qBef, qAft)
                '結果取得
                qRet = .ToString
            End With

        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 時間編集
    ''' </summary>
    ''' <param name="nTme">時間（時分秒）、-1 は現在時間</param>
    ''' <returns>HH:mm:ss 形式の文字列（不正値は空文字）</returns>
    Public Function FormatTime(ByVal nTme As Integer) As String

        ' nTme packs hours, minutes and seconds as the decimal digits HHMMSS: 93005 splits into 9,
        ' 30 and 5 and gives "09:30:05".
        Dim nHH As Integer = 0
        Dim nMM As Integer = 0
        Dim nSS As Integer = 0
        Dim qRet As String = ""

        ' -1 returns the current clock time; values outside 0 to 235959 skip every case and return
        ' "".
        Select Case nTme

            '現在時間
            Case -1
                qRet = Now.ToString("HH:mm:ss")

            Case 0 To 235959

                ' Integer division and Mod pull the three two-digit fields out of the packed
                ' value.
                nHH = nTme \ 10000
                nMM = (nTme Mod 10000) \ 100
                nSS = nTme Mod 100

                '値チェック
                Select Case nHH
                    Case 0 To 23
                    Case Else
                        ' A field out of range, as in 126000 where the minutes would be 60, jumps
                        ' past the formatting and returns "".
                        GoTo GET_RTRN
                End Select
                Select Case nMM
                    Case 0 To 59
                    Case Else
                        GoTo GET_RTRN
                End Select
                Select Case nSS
                    Case 0 To 59
                    Case Else
                        GoTo GET_RTRN
                End Select

                '編集
                qRet = Right(CStr(nHH + 100), 2) & ":" & _
                       Right(CStr(nMM + 100), 2) & ":" & _
                       Right(CStr(nSS + 100), 2)

            Case Else

        End Select
' Common exit for the invalid cases; qRet is still "" when control arrives here by GoTo.
GET_RTRN:

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列両端除去（スペース、TAB）
    ''' </summary>
    ''' <param name="nKnd">種類（1:左、2:右、その他:左右） </param>
    ''' <param name="qStr">対象文字列</param>
    ''' <returns>処理後の文字列</returns>
    Public Function q_Trim(ByVal nKnd As Integer, _
                           ByVal qStr As String) As String

        ' Returns "" when qStr is Nothing, because calling a trim method on it throws and the
        ' Catch swallows the error.
        Dim qRet As String = ""

        Try
            ' Kind 1 trims the start, kind 2 the end, and any other value both ends; the
            ' parameterless trims remove all white space, tabs included.
            Select Case nKnd
                Case 1
                    qRet = qStr.TrimStart
                Case 2
                    qRet = qStr.TrimEnd
                Case Else
                    qRet = qStr.Trim
            End Select
        Catch ex As Exception
        End Try

        Return qRet

    End Function

    ''' <summary>
    ''' 文字列 → 単精度浮動小数点型変換
    ''' </summary>
    ''' <param name="qNum">数字文字列</param>
    ''' <returns>変換後型</returns>
    Public Function ParseFloatOrZero(ByVal qNum As String) As Single

        ' Returns 0 for empty or Nothing input and for text that cannot be converted, since the
        ' conversion error is caught.
        Dim sRet As Single = 0

        Try

            Select Case qNum
                Case "", vbNullString

                Case Else
                    ' CType parses with the current culture's number format, so the decimal
                    ' separator accepted depends on the machine settings.
                    sRet = CType(qNum, Single)
            End Select

        Catch ex As Exception
        End Try

        Return sRet

    End Function

    ''' <summary>
    ''' インチ→ミリ変換（約25.4mm）
    ''' </summary>
    ''' <param name="sInch">インチ数値</param>
    ''' <returns>ミリ数値</returns>
    Public Function s_FromInchToMm(ByVal sInch As Single) As Single

        Dim sRet As Single = 0

        ' Multiplies by 25.4 mm per inch: 2 inches gives 50.8.
        sRet = sInch * 25.4F

        Return sRet

    End Function

    ''' <summary>
    ''' ミリ→インチ変換（約0.03937）
    ''' </summary>
    ''' <param name="sMm">ミリ数値</param>
    ''' <returns>インチ数値</returns>
    Public Function s_FromMmToInch(ByVal sMm As Single) As Single

        Dim sRet As Single = 0

        ' Multiplies by about 1/25.4, so a round trip through s_FromInchToMm returns close to the
        ' starting value but not exactly.
        sRet = sMm * 0.03937F

        Return sRet

    End Function

    ''' <summary>
    ''' ミリ→ピクセル変換（sDpi は、ｘ方向解像度）※プリンタ出力は、96dpi基本
    ''' </summary>
    ''' <param name="sDpi">ドット・パー・インチ ※プリンタ出力は、96基本</param>
    ''' <param name="sMm">ミリ数値</param>
    ''' <returns>ピクセル数値</returns>
    Public Function s_FromMmToPix(ByVal sDpi As Single, ByVal sMm As Single) As Single

        Dim sRet As Single = 0

        Try
            ' At 96 dpi, 25.4 mm gives exactly 96 pixels, and 10 mm gives about 37.8.
            sRet = (sMm * sDpi) / 25.4F
        Catch ex As Exception
            sRet = 0
        End Try

        Return sRet

    End Function

    ''' <summary>
    ''' ピクセル→ミリ変換（sDpi は、ｘ方向解像度）※１インチは、25.4mm相当
    ''' </summary>
    ''' <param name="sDpi">ドット・パー・インチ ※プリンタ出力は、96基本</param>
    ''' <param name="sPix">ピクセル数値</param>
    ''' <returns>ミリ数値</returns>
    Public Function s_FromPixToMm(ByVal sDpi As Single, ByVal sPix As Single) As Single

        Dim sRet As Single = 0

        Try
            ' Pixels per millimetre come first and then divide the pixel count: at 96 dpi, 96
            ' pixels gives 25.4 mm.
            sRet = sDpi / 25.4F
            sRet = sPix / sRet
        Catch ex As Exception
            sRet = 0
        End Try

        Return sRet

    End Function

    ''' <summary>
    ''' バイト配列を指定サイズに合わせる
    ''' </summary>
    ''' <param name="nSiz">サイズ</param>
    ''' <param name="bytAryA">元バイト配列</param>
    ''' <returns>指定サイズのバイト配列（超過分は先頭から XOR で折り返す）</returns>
    Private Function byt_ResizeAryA(ByVal nSiz As Integer, ByVal bytAryA() As Byte) As Byte()

        ' Fits the key bytes to the length the cipher needs, so a key of any length gives a Key or
        ' IV of exactly nSiz bytes.
        Dim bytRet() As Byte
        Dim nPos As Integer = 0
        Dim nIdx As Integer = 0

        ' The new array starts zero-filled, so when the source is shorter, the bytes past it stay
        ' zero.
        ReDim bytRet(nSiz - 1)

        ' A source no longer than nSiz is copied to the front and the rest is left as it is.
        If bytAryA.Length <= nSiz Then
            'そのままコピー
            For nIdx = 0 To bytAryA.Length - 1
                bytRet(nIdx) = bytAryA(nIdx)
            Next
        Else
            '先頭から XOR で折り返す
            For nIdx = 0 To bytAryA.Length - 1
                ' A longer source is folded by XOR: 10 bytes into 8 put bytes 0-7 in place, then
                ' XOR byte 8 into slot 0 and byte 9 into slot 1.
                bytRet(nPos) = bytRet(nPos) Xor bytAryA(nIdx)
                nPos += 1
                ' The write position wraps to 0 after the last slot, so every source byte is mixed
                ' into some slot.
                If nPos >= bytRet.Length Then nPos = 0
            Next
        End If

        Return bytRet

    End Function

End Module
