' Builds and reads delimited history and list data for two grids and derives file names from
' settings. nZzc_AahRowS finds the 1-based last used row of the history grid, and both history
' routines depend on it: export only runs when it is nonzero, and import appends new rows below
' it. Both exports walk rows DialogState.nRowStt to nRowEnd and wrap each field in qMrkDat, with
' qMrkFld between fields. They build the whole text in memory, then write it to
' DataLoader.LocalSettings.FileDio in Shift_JIS. Import reads that same file with the same
' encoding, so the field markers and the displayed column set must match the export. Each routine
' shows a busy message with aZzc_Msg(True, …) and clears it at its exit label.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Partial Module SheetHelpers

    '*********************************************************************************************
    '　処理説明：最終行、最終チェック行、最終日付、最終数値を取得
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Public Function nZzc_AahRowS(ByRef nRetDteLast As Integer, ByRef dRetNum2 As Double) As Integer

        ' Returns the 1-based last row that has any of these: text in columns 2 to 5, a date in
        ' column 1, a nonzero amount in column 6, or, up to o1Max.nAahRowS, a check value of 1 in
        ' column 0. Returns 0 if there is none. nRetDteLast and dRetNum2 keep the caller's values
        ' unless a date or amount is found; dRetNum2 is the running total (column 7) of the last
        ' row with an amount.
        Dim iRowSousa As Integer, c1Chk As String, d1Chk As Double

        ' Starts at 0, so a grid with no text, date, amount or check row returns 0.
        nZzc_AahRowS = 0

        iRowSousa = 0

        aXta_DoEvents(DialogLauncher.HistoryWindow.Grid)

        With DialogLauncher.HistoryWindow.Grid

            '----------------------------------------------------------------------------
            '　最終行取得
            '----------------------------------------------------------------------------
            iRowSousa = .LastDataPosition.Row + 1

            ' LastDataPosition.Row is 0-based, so adding 1 gives a 1-based row, and each Position
            ' uses iRowSousa - 1. For example, last data at grid row 9 starts the scan at row 10,
            ' cell index 9.
            For iRowSousa = iRowSousa To 1 Step -1

                ' Columns 2 to 5 are checked in order, and the first non-empty cell ends the scan
                ' from the bottom.
                .CellPosition = New Position(2, iRowSousa - 1)
                If .CellText <> "" Then
                    nZzc_AahRowS = iRowSousa
                    Exit For
                End If

                .CellPosition = New Position(3, iRowSousa - 1)
                If .CellText <> "" Then
                    nZzc_AahRowS = iRowSousa
                    Exit For
                End If

                .CellPosition = New Position(4, iRowSousa - 1)
                If .CellText <> "" Then
                    nZzc_AahRowS = iRowSousa
                    Exit For
                End If

                .CellPosition = New Position(5, iRowSousa - 1)
                If .CellText <> "" Then
                    nZzc_AahRowS = iRowSousa
                    Exit For
                End If

            Next iRowSousa

            '----------------------------------------------------------------------------
            '　最終日付を取得
            '----------------------------------------------------------------------------
            For iRowSousa = .LastDataPosition.Row + 1 To 1 Step -1

                .CellPosition = New Position(1, iRowSousa - 1)
                c1Chk = .CellText

                ' The blank date mask "____/__/__" counts as empty, so an unfilled date cell never
                ' sets the date or the row.
                If c1Chk <> "" AndAlso c1Chk <> "____/__/__" Then
                    nRetDteLast = n_Dte(.CellText)
                    ' This only raises the result, never lowers it. Text at row 5 and a date at
                    ' row 8 give 8; a date at row 3 leaves 5.
                    If iRowSousa > nZzc_AahRowS Then nZzc_AahRowS = iRowSousa
                    Exit For
                End If

            Next iRowSousa

            '----------------------------------------------------------------------------
            '　最終数値取得
            '----------------------------------------------------------------------------
            For iRowSousa = .LastDataPosition.Row + 1 To 1 Step -1

                .CellPosition = New Position(6, iRowSousa - 1)
                d1Chk = d_Cchg(.CellText)     'セル内容を数値に変換
                ' A zero amount is skipped by the empty Then branch, and so is any text that
                ' d_Cchg turns into 0.
                If d1Chk = 0 Then
                Else
                    ' The running total is read from the same row as the nonzero amount, not from
                    ' the last row of column 7.
                    .CellPosition = New Position(7, iRowSousa - 1)     '7:累計
                    dRetNum2 = d_Cchg(.CellText)     'セル内容を数値に変換
                    If iRowSousa > nZzc_AahRowS Then nZzc_AahRowS = iRowSousa
                    Exit For
                End If

            Next iRowSousa

            '----------------------------------------------------------------------------
            '　終了ページの最終行以降に項目があるかをチェック
            '----------------------------------------------------------------------------

            For iRowSousa = o1Max.nAahRowS To nZzc_AahRowS + 1 Step -1

                ' The loop runs from o1Max.nAahRowS down to just above the current result, so it
                ' does nothing when o1Max.nAahRowS is not larger. An empty cell can make CellValue
                ' Nothing, and calling ToString on it throws; the Catch ignores that row.
                .CellPosition = New Position(0, iRowSousa - 1)

                Try
                    ' For example, result 12, o1Max.nAahRowS 20 and a check "1" at row 15 give 15.
                    If (.CellValue).ToString = "1" Then
                        nZzc_AahRowS = iRowSousa
                        Exit For
                    End If
                Catch ex As Exception

                End Try
            Next iRowSousa
        End With

    End Function

    '*********************************************************************************************
    '　処理説明：ヘッダー（大分類）に対する項目数をセット
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Public Function GetHeaderCategory(ByVal nHed As Integer) As Integer

        GetHeaderCategory = 0

        ' Header numbers map to counts by block: 37–48, 75 and 77 give 2; 49–60, 73, 74 and 76
        ' give 3; 61–72 give 4; 80 and 86 give 5. Any other number, including 0 or negative ones,
        ' gives 1. For example, 50 gives 3.
        Select Case nHed
            Case 37 To 48, 75, 77
                GetHeaderCategory = 2

            Case 49 To 60, 73, 74, 76
                GetHeaderCategory = 3

            Case 61 To 72
                GetHeaderCategory = 4

            Case 80, 86
                GetHeaderCategory = 5

            Case Else
                GetHeaderCategory = 1

        End Select


    End Function

    '*********************************************************************************************
    '　処理説明：ＩＤ取得
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Public Function GetCurrentId() As String

        GetCurrentId = ""

        Try
            ' The list sheet's 0-based active row plus 1 indexes column 86 of AppData.q1AasA, in
            ' the same column-then-row order used by ExportSettingsData. Any exception leaves the
            ' empty string.
            GetCurrentId = AppData.q1AasA(86, DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1)
        Catch ex As Exception

        End Try

    End Function

    '*********************************************************************************************
    '　処理説明：イメージファイル名取得
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Public Function BuildImageFileName(ByVal nNbr As Integer, ByVal qIdz As String, ByVal qExt As String, ByRef bRetExi As Boolean) As String

        BuildImageFileName = ""

        ' -1, -2 and -3 select the fixed suffixes "_i", "_p" and "_t". Any other number, 0
        ' included, is appended after "_". No dot is added, so qExt must carry its own: nNbr 2,
        ' qIdz "A01", qExt ".jpg" gives folder & "A01_2.jpg".
        Select Case nNbr
            Case -1
                BuildImageFileName = AppData.q1FolImg & qIdz & "_i" & qExt
            Case -2
                BuildImageFileName = AppData.q1FolImg & qIdz & "_p" & qExt
            Case -3
                BuildImageFileName = AppData.q1FolImg & qIdz & "_t" & qExt
            Case Else
                BuildImageFileName = AppData.q1FolImg & qIdz & "_" & nNbr.ToString & qExt
        End Select

        ' The return value of b_Dir1 is discarded, and the caller gets the existence result
        ' through bRetExi, which is passed ByRef. The folder text is joined without a separator,
        ' so it must already end with one.
        DummyFlag = b_Dir1(BuildImageFileName, bRetExi, 0, "")

    End Function

    '*********************************************************************************************
    '　処理説明：設定マスタファイル名取得
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Public Function BuildMasterFileName(ByVal nKnd As Integer, ByVal nCla As Integer, ByRef bRetExi As Boolean) As String

        Dim qNme As String = ""
        Dim qFil As String = ""

        ' Adding 100 and keeping the two rightmost characters gives a zero-padded class number:
        ' nKnd 3 and nCla 5 give "105", then "05", then "305". A class of 100 or more keeps only
        ' its last two digits.
        qNme = nKnd.ToString & q_StrRit((nCla + 100).ToString, 2, 0)
        ' The folder is joined by plain concatenation, so NotifyDatabase must end with a path
        ' separator.
        qFil = o1App.NotifyDatabase & "kob5xm" & qNme & ".msx"

        DummyFlag = b_Dir1(qFil, bRetExi, 0, "")

        Return qFil

    End Function

    '*********************************************************************************************
    '　処理説明：エクスポート処理  ・・・ 履歴データを出力
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Private Sub ExportHistoryData(ByVal qMrkFld As String, ByVal qMrkDat As String)

        Dim bFlg As Boolean, iRowMax As Integer, iColSou As Integer, iErrSvc As Integer, iRowSou As Integer
        Dim qRowBak As String, qRowSou As String, qErrMsg As String, qColSou As String

        Dim c1Chk As String

        bFlg = False

        ' Literals are passed to the ByRef parameters, so the date and total results are dropped.
        ' Only the row count is used, and here only as a no-data gate.
        iRowMax = nZzc_AahRowS(0, 0)

        If iRowMax = 0 Then

            q0Msg = "出力するデータがありません。"
            q0Ttl = "■ エクスポート ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

        Else

            aZzc_Msg(True, "データをエクスポート中です・・・")

            Dim sb As New System.Text.StringBuilder()

            Try
                With DialogLauncher.HistoryWindow.Grid

                    ' The rows written are the DialogState range, not 1 to iRowMax.
                    For iRowSou = DialogState.nRowStt To DialogState.nRowEnd

                        ' bFlg marks the first output field of the row, so qMrkFld goes only
                        ' between fields, never before the first.
                        bFlg = True
                        qRowSou = ""

                        ' Export columns 1 to 8 are grid columns 0 to 7. A column is written only
                        ' when HeaderState.AahDisplayed is set for it, so the field count varies
                        ' with display settings.
                        For iColSou = 1 To 8

                            If HeaderState.AahDisplayed(iColSou) Then

                                If bFlg Then
                                    bFlg = False
                                Else
                                    qRowSou = qRowSou & qMrkFld
                                End If

                                .CellPosition = New Position(iColSou - 1, iRowSou - 1)
                                qColSou = .CellText

                                Select Case iColSou
                                    ' The check column becomes "1" for "True", "true" or "-1".
                                    ' Anything else becomes "0", including empty text.
                                    Case 1
                                        c1Chk = qColSou
                                        If c1Chk = "True" OrElse c1Chk = "true" OrElse c1Chk = "-1" Then
                                            qColSou = "1"
                                        Else
                                            qColSou = "0"
                                        End If
                                    Case 2
                                        If qColSou = "____/__/__" Then qColSou = ""
                                    Case 7, 8
                                        ' Thousands separators are removed from the amount and
                                        ' total columns, so "1,234" is written as 1234.
                                        qColSou = q_StrRpl(qColSou, ",", "", 0)
                                End Select

                                ' Each field is wrapped in qMrkDat on both sides. With qMrkFld ","
                                ' and qMrkDat a double quote, fields 1 and empty produce "1","".
                                qRowSou = qRowSou & qMrkDat & qColSou & qMrkDat
                            End If

                        Next iColSou

                        'データ取得＆編集
                        qRowSou = qRowSou & vbNewLine
                        sb.Append(qRowSou)

                    Next iRowSou
                    ' The whole text is built before the file is opened, so a failure while
                    ' reading cells leaves any existing file untouched.
                    qRowBak = sb.ToString
                End With

            Catch ex As Exception
                ' Err() gives the number and description of the caught exception. After the error
                ' is shown, control skips the write and the completion message.
                With Err()
                    iErrSvc = .Number
                    qErrMsg = .Description
                End With
                My.Forms.RetryDialog.a_ErrDsp(iErrSvc, "エクスポートエラー", qErrMsg)
                GoTo FncExit

            End Try

ExportRetry:

            Try
                ' False overwrites any existing file. Shift_JIS must match the encoding
                ' ImportHistoryData reads with.
                Using writer As New System.IO.StreamWriter(DataLoader.LocalSettings.FileDio, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    writer.Write(qRowBak)
                End Using

            Catch ex As Exception
                ' qRowBak is kept, so a retry repeats only the file write. b_ErrRetry returning
                ' False abandons the export without the completion message.
                If My.Forms.RetryDialog.b_ErrRetry(Err().Number, "ファイルエラー", Err().Description) = False Then GoTo FncExit Else GoTo ExportRetry

            End Try

            q0Msg = "エクスポート処理を完了しました。"
            q0Ttl = "■ エクスポート ■"
            DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 10, True)

        End If

FncExit:

        ' Every path reaches this label, including the no-data path where no busy message was
        ' started.
        aZzc_Msg(False, "しばらくお待ちください…")

    End Sub
    '*********************************************************************************************
    '　処理説明：インポート処理  ・・・ 履歴データを読込み、シートに書込み
    '　　　入力：
    '　　　　　：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Private Sub ImportHistoryData(ByVal qMrkFld As String, ByVal qMrkDat As String)

        Dim bErr As Boolean, iHedMax As Integer
        Dim iHedSou1 As Integer, iHedSou2 As Integer
        Dim iRowSou As Integer, iColSou As Integer

        Dim qRowSou As String, qRowBak As String
        Dim qColHed(0) As String, qColSou(,) As String

        bErr = False

        '------------------------------------------------------------------------------------
        '　インポートしますか？
        '------------------------------------------------------------------------------------

        q0Msg = "「" & DataLoader.LocalSettings.FileDio & "」ファイルより、履歴データをインポートします。" & vbNewLine & vbNewLine & "よろしいですか？"
        q0Ttl = "■ インポート ■"

        ' Any answer other than 1 leaves before the file is read, and nothing changes.
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then GoTo ExitFnc

        aZzc_Msg(True, "データをインポート中です・・・")

        '------------------------------------------------------------------------------------
        '　データ読込み
        '------------------------------------------------------------------------------------
ReadFile:
        Try
            ' The whole file is read at once, with the same encoding the exports write.
            Using reader As New System.IO.StreamReader(DataLoader.LocalSettings.FileDio, System.Text.Encoding.GetEncoding("shift_jis"))
                qRowBak = reader.ReadToEnd()
            End Using
        Catch ex As Exception
            If My.Forms.RetryDialog.b_ErrRetry(Err().Number, "ファイルエラー", Err().Description) = False Then GoTo ExitFnc Else GoTo ReadFile
        End Try

        ' One trailing line break is removed: CRLF, CR or LF. This keeps a final newline from
        ' making an empty last record, so "a" & vbNewLine & "b" & vbNewLine becomes two records.
        If q_StrRit(qRowBak, 2, 0) = vbNewLine Then
            qRowBak = q_StrLft(qRowBak, qRowBak.Length - 2, 0)

        ElseIf q_StrRit(qRowBak, 1, 0) = vbCr Then
            qRowBak = q_StrLft(qRowBak, qRowBak.Length - 1, 0)

        ElseIf q_StrRit(qRowBak, 1, 0) = vbLf Then
            qRowBak = q_StrLft(qRowBak, qRowBak.Length - 1, 0)

        End If

        ' The records are then read from qColHed(1) to qColHed(iHedMax).
        a_ClpAryRow(qRowBak, iHedMax, qColHed)

        ' The first index is the field number, 1 to 9, with 0 unused. The second is the record
        ' number. A record with more than 9 fields overruns the array.
        ReDim qColSou(9, iHedMax + 1)

        '------------------------------------------------------------------------------------
        '　読込んだ内容をテーブルに設定
        '------------------------------------------------------------------------------------
        For iHedSou1 = 1 To iHedMax

            Try
                ' Every qMrkDat is removed, not only the outer ones, so a marker character inside
                ' a value is lost. An empty qMrkDat makes String.Replace throw, and the raw record
                ' is kept instead.
                qRowSou = qColHed(iHedSou1).Replace(qMrkDat, "")
            Catch ex As Exception
                qRowSou = qColHed(iHedSou1)
            End Try

            Try
                qRowSou = qRowSou.Replace(vbLf, "")
            Catch ex As Exception
                qRowSou = qColHed(iHedSou1)
            End Try

            Try
                ' Fields are numbered from 1 to match the field index of qColSou.
                Dim a1RowSou() As String = Split(qRowSou, qMrkFld)

                iHedSou2 = 0
                For Each qCel As String In a1RowSou
                    iHedSou2 += 1
                    qColSou(iHedSou2, iHedSou1) = qCel
                Next

            Catch ex As Exception
                ' Reached when a record has more than 9 fields. Nothing has been written to the
                ' grid yet, so the error leaves the sheet unchanged.
                bErr = True
                GoTo ExitFnc

            End Try

        Next iHedSou1

        '------------------------------------------------------------------------------------
        '　データを書込み
        '------------------------------------------------------------------------------------
        iRowSou = nZzc_AahRowS(0, 0)
        ' New rows go directly below the last used row. If the last row is 12, record 1 lands at
        ' grid index 12, which is 1-based row 13.
        With DialogLauncher.HistoryWindow.Grid
            ' Redraw is turned off during the cell-by-cell writes and turned back on before
            ' aZzc_AahSum runs.
            .Redraw = False

            iHedSou2 = 0

            ' iHedSou2 counts only displayed columns among 1 to 7. The nth field of each record
            ' goes to the nth displayed column; with 1, 2 and 7 displayed, fields 1 to 3 fill grid
            ' columns 0, 1 and 6. Column 8 is never written.
            For iColSou = 1 To 7

                If HeaderState.AahDisplayed(iColSou) Then

                    iHedSou2 += 1

                    For iHedSou1 = 1 To iHedMax

                        .CellPosition = New Position(iColSou - 1, iRowSou + iHedSou1 - 1)

                        ' A field missing from a short record is Nothing in the array and is
                        ' assigned as the cell text.
                        .CellText = qColSou(iHedSou2, iHedSou1)

                    Next iHedSou1
                End If
            Next iColSou

            With DialogLauncher.HistoryWindow
                ' Column 7 is reformatted with its own comma and digit settings, and only over the
                ' imported rows, iRowSou + 1 to iRowSou + iHedMax.
                Call aXta_FmtNumRef(.Grid, HeaderState.AahCommaEnabled(7), HeaderState.bNumZero, AppData.n1KtaNum, HeaderState.AahKetaCounts(7), 7, 7, iRowSou + 1, iRowSou + iHedMax)
            End With

            .Redraw = True

        End With

        Call aZzc_AahSum()

        ' Set only on the success path, after the grid is written.
        AppData.b1Chg = True

        '------------------------------------------------------------------------------------
        '　処理終了
        '------------------------------------------------------------------------------------
ExitFnc:
        ' Cancel, an abandoned read, a parse error and success all arrive here, but only a parse
        ' error sets bErr.
        aZzc_Msg(False, "しばらくお待ちください…")

        If bErr Then

            q0Msg = "エラーのため、インポート処理ができませんでした。" & vbNewLine & vbNewLine & _
            "インポートファイル、及び「データ入出力」の項目指定をご確認ください。"
            q0Ttl = "■ エラー ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)

        End If

    End Sub

    '*********************************************************************************************
    '　処理説明：エクスポート処理  ・・・ 設定した項目を出力
    '　　　入力：
    '　　　戻値：
    '　　　備考：
    '*********************************************************************************************
    Private Sub ExportSettingsData(ByVal qMrkFld As String, ByVal qMrkDat As String)

        Dim bErr As Boolean, bFlg As Boolean
        ' Flags 1 to 36 come from the first setting list and 37 to 72 from the second. Indexes 0
        ' and 73 are never used.
        Dim bFlgT(73) As Boolean
        Dim bHead As Boolean, bData As Boolean
        Dim iHedMax As Integer, iHedMax2 As Integer, iTotCnt As Integer
        Dim iColSou As Integer, iColIdx As Integer, iRowSou As Integer, iErrSvc As Integer

        Dim qRowSou As String, qRowBak As String, qErrMsg As String
        Dim qSpcHed1() As String, qSpcHed2() As String


        Dim c1Chk As String, qBlkRow As String, qColAry As String

        bErr = False
        bFlg = False

        For iColSou = 1 To 72 Step 1
            bFlgT(iColSou) = False
        Next

        ReDim qSpcHed1(0), qSpcHed2(0)

        Call AppUtilities.a_ClpAryRow(DataLoader.LocalSettings.qClpExpChk1, iHedMax, qSpcHed1)
        Call AppUtilities.a_ClpAryRow(DataLoader.LocalSettings.qClpExpChk2, iHedMax2, qSpcHed2)

        ' A count of -1 from a_ClpAryRow is treated as an error. The cap at 36 keeps the second
        ' list's flags from overlapping the first's.
        Select Case iHedMax
            Case -1
                bErr = True
                GoTo FncExit
            Case Is > 36
                iHedMax = 36
        End Select

        For iColSou = 1 To iHedMax
            bFlgT(iColSou) = ParseBoolText(qSpcHed1(iColSou))
        Next

        Select Case iHedMax2
            Case -1
                bErr = True
                GoTo FncExit
            Case Is > 36
                iHedMax2 = 36
        End Select

        For iColSou = 1 To iHedMax2
            bFlgT(36 + iColSou) = ParseBoolText(qSpcHed2(iColSou))
        Next

        ' If no flag is set, a message is shown and no file is written. In that case bErr stays
        ' False, so no error box follows.
        For iColSou = 1 To 72 Step 1
            If bFlgT(iColSou) Then iTotCnt += 1
        Next

        If iTotCnt = 0 Then

            q0Msg = "出力するデータがありません。" & vbNewLine & vbNewLine & "「データ入出力」の項目指定をご確認ください。"
            q0Ttl = "■ エクスポート ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)

            GoTo FncExit
        End If

        aZzc_Msg(True, "データをエクスポート中です・・・")

        Dim sb As New System.Text.StringBuilder()

        Try
            ' The header row is built alongside the first data row and cleared at the end of that
            ' row, so it appears once, at the top.
            If DataLoader.LocalSettings.bExpHed Then
                bHead = True
            End If

            For iRowSou = DialogState.nRowStt To DialogState.nRowEnd

                bData = True : qRowSou = "" : iColIdx = 3

                ' iColIdx walks columns 3 to 83 of AppData.q1AasA. Columns 3 to 74 use flag and
                ' header name iColIdx - 2, so 40 uses flag 38, the second entry of the second
                ' list. Columns 75, 76, 81 and 82 are never exported. Columns 77 to 80 follow
                ' bExpAah, and 83 follows bExpUpd.
                Do Until iColIdx > 83

                    Select Case iColIdx
                        Case 3 To 74
                            bFlg = bFlgT(iColIdx - 2)
                            If bFlg And bHead Then c1Chk = HeaderState.HeaderNames(iColIdx - 2)

                        Case 75, 76, 81, 82
                            bFlg = False

                        Case 77 To 80
                            bFlg = DataLoader.LocalSettings.bExpAah
                            If bFlg And bHead Then
                                Select Case iColIdx - 77
                                    Case 0 : c1Chk = "履歴行数"
                                    Case 1 : c1Chk = "履歴チェック数"
                                    Case 2 : c1Chk = "履歴最後日付"
                                    Case 3 : c1Chk = "履歴累計数値"
                                End Select
                            End If
                        Case 83
                            bFlg = DataLoader.LocalSettings.bExpUpd
                            If bFlg And bHead Then c1Chk = "更新日"
                        Case Else
                            bFlg = True
                    End Select

                    If bFlg Then
                        If bHead Then
                            ' qBlkRow starts as Nothing, which VB string comparison treats as
                            ' equal to "". This keeps a separator from being put before the first
                            ' header.
                            Select Case qBlkRow
                                Case ""
                                    qBlkRow = qMrkDat & c1Chk & qMrkDat
                                Case Else
                                    qBlkRow = qBlkRow & qMrkFld & qMrkDat & c1Chk & qMrkDat
                            End Select
                        End If

                        If bData Then bData = False Else qRowSou = qRowSou & qMrkFld

                        ' The header text in c1Chk is appended above before c1Chk is reused for
                        ' the check-value test below, so this order must stay.
                        qColAry = AppData.q1AasA(iColIdx, iRowSou)

                        'データ取得＆編集

                        Select Case iColIdx
                            ' Date columns turn the blank mask into empty text, numeric columns
                            ' lose their commas, and check columns 63 to 74 become "1" or "0" as
                            ' in the history export.
                            Case 39 To 50, 79, 83
                                If qColAry = "____/__/__" Then qColAry = ""
                            Case 51 To 62, 77, 78, 80
                                qColAry = q_StrRpl(qColAry, ",", "", 0)
                            Case 63 To 74
                                c1Chk = qColAry
                                If c1Chk = "True" OrElse c1Chk = "true" OrElse c1Chk = "-1" Then
                                    qColAry = "1"
                                Else
                                    qColAry = "0"
                                End If
                        End Select

                        qRowSou = qRowSou & qMrkDat & qColAry & qMrkDat
                    End If

                    iColIdx = iColIdx + 1

                Loop

                If bHead Then
                    qBlkRow = qBlkRow & vbNewLine
                    ' bHead is cleared here, so later rows add only data lines.
                    sb.Append(qBlkRow)
                    bHead = False
                End If

                qRowSou = qRowSou & vbNewLine
                sb.Append(qRowSou)

            Next iRowSou

            qRowBak = sb.ToString

        Catch ex As Exception
            With Err()
                iErrSvc = .Number
                qErrMsg = .Description
            End With
            My.Forms.RetryDialog.a_ErrDsp(iErrSvc, "エクスポートエラー", qErrMsg)
            GoTo FncExit

        End Try

ExportRetry:

        Try
            ' The write mirrors the history export: overwrite, Shift_JIS, and a retry loop that
            ' repeats only this write.
            Using writer As New System.IO.StreamWriter(DataLoader.LocalSettings.FileDio, False, System.Text.Encoding.GetEncoding("shift_jis"))
                writer.Write(qRowBak)
            End Using

        Catch ex As Exception
            If My.Forms.RetryDialog.b_ErrRetry(Err().Number, "ファイルエラー", Err().Description) = False Then GoTo FncExit Else GoTo ExportRetry

        End Try


        q0Msg = "エクスポート処理を完了しました。"
        q0Ttl = "■ エクスポート ■"
        DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 10, True)


FncExit:

        aZzc_Msg(False, "しばらくお待ちください…")

        ' bErr is set only when a setting list fails to parse, and that exit skips the completion
        ' message.
        If bErr Then
            q0Msg = "エラーのため、エクスポート処理ができませんでした。" & vbNewLine & vbNewLine & "「データ入出力」の項目指定をご確認ください。"
            q0Ttl = "■ エラー ■"
            DummyCount = n_MsgBox(4, q0Msg, q0Ttl, 30, True)
        End If

    End Sub

End Module
