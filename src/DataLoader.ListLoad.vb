' Fills the application's in-memory data and windows from the current group's database file and
' from a class-width text file. The database file is chosen by `SheetHelpers.o1App.nGrpNow` and
' opened through `MdbHelper.bMdb_Open`. `LoadSortedRows` copies every record of TblAax, in the
' configured sort order, into `AppData.q1AasA` and sizes the list grid to match.
' `LoadRecordDetail` reads the one record whose `qIdz` is the current id, writes its stored
' strings into the entry and history windows, and keeps the update time in `q1UpdTme` for a later
' save. `bZzf_LodCol` reads four width strings per class into `o1ColA`. Each function returns True
' on success and reports failures through its ByRef error number and text.
Partial Module DataLoader

#Region "Private Sub"

    '------------------------------------------------------------------------------------------------------------------------------------------
    Private Function LoadSortedRows(
                     Optional ByRef nRetErr As Integer = 0, _
                     Optional ByRef qRetErr As String = "") As Boolean

        ' The function returns this failure value unless the whole Try block completes; every
        ' early `GoTo LodAas_Exit` therefore yields False with `nRetErr`/`qRetErr` describing the
        ' cause.
        Const C_bRet = False

        Dim bRet As Boolean = C_bRet

        '定数
        Const C_qTag As String = "[LoadSortedRows] "

        'キー
        Dim nRowNow As Integer = 0
        Dim nRowMax As Integer = 0
        ' Sets the progress granularity: the bar is advanced by `nRowPgb` (10) once every 10 rows
        ' rather than on every row, so it repaints a tenth as often.
        Dim nRowPgb As Integer

        Dim nWrk As Integer = 0
        Dim qWrk As String = ""

        Dim qSQL As String = ""

        '進捗率
        nRowPgb = 10

        'オブジェクト
        Dim o1Cnn As New System.Data.OleDb.OleDbConnection
        Dim o1Cmd As New System.Data.OleDb.OleDbCommand

        ' The list query's row order comes entirely from the ORDER BY text returned by
        ' `qZzf_SrtStr()`, which is concatenated into the SQL as it stands. The row numbers
        ' assigned below follow that order.
        Try
            '一覧
            qSQL = _
                    "SELECT * FROM TblAax ORDER BY " & _
                        qZzf_SrtStr() & ";"

            '接続
            If MdbHelper.bMdb_Open(
                o1Cnn,
                AppData.q1FilA(SheetHelpers.o1App.nGrpNow),
                MdbHelper.z2PwdKob5,
                nRetErr,
                qRetErr) = C_bRet Then GoTo LodAas_Exit

            ' The connection is open at this point; if `bMdb_Open` returned False the function has
            ' already jumped to the exit with the error it reported.
            With o1Cmd
                .Connection = o1Cnn

                'カウント
                .CommandText = "SELECT COUNT([qIdz]) FROM TblAax"
                .CommandType = CommandType.Text
                ' Counts records before reading them. The count becomes the progress bar maximum
                ' and the row bound of the array, so it must be taken before the `ReDim` and
                ' before the reader starts.
                nRowMax = AppUtilities.n_Cchg(.ExecuteScalar().ToString())

                '進捗バー
                With DialogLauncher.ListWindow.ProgressBar
                    .Maximum = nRowMax
                    .Step = 1
                    .Value = 0
                    .Refresh()
                End With

                ' Discards any previous list and allocates columns 0..87 by rows 0..nRowMax+1. For
                ' example, 250 records gives rows 0..251, and loaded records fill rows 1..250.
                ' Column 0, column 87 and row 0 are never written here.
                ReDim AppData.q1AasA(87, nRowMax + 1)

                '一覧
                .CommandText = qSQL
                .CommandType = CommandType.Text

                '生成
                With .ExecuteReader()
                    Do While .Read = True
                        ' Stops at the configured maximum list size even if more records exist.
                        ' `nRowNow` then holds the number actually loaded, which later becomes the
                        ' grid's row count.
                        If nRowNow >= SheetHelpers.o1Max.nAasRowS Then Exit Do
                        nRowNow += 1

                        ' The progress value rises in steps of 10 and only while it is still below
                        ' the total. With 25 records it becomes 10 at row 10 and 20 at row 20;
                        ' rows 21–25 add nothing until the final fill after the loop.
                        If nRowNow Mod nRowPgb = 0 Then
                            With DialogLauncher.ListWindow.ProgressBar
                                If .Value < nRowMax Then
                                    .Value += nRowPgb
                                End If
                                .Refresh()
                            End With
                        End If

                        '非screen
                        AppData.q1AasA(1, nRowNow) = SheetHelpers.Screens(1).Result

                        ' Column 1 was just set from the first screen's result. Columns 3..86 are
                        ' then filled by position: 3–38 from the 36 string fields, 39–50 from the
                        ' 12 date fields, 51–62 from the 12 numeric fields and 63–74 from the 12
                        ' check fields.
                        For nWrk = 3 To 86
                            Select Case nWrk
                                '行
                                '文字
                                Case 3
                                    qWrk = CType(.Item("qStr01"), String)
                                Case 4
                                    qWrk = CType(.Item("qStr02"), String)
                                Case 5
                                    qWrk = CType(.Item("qStr03"), String)
                                Case 6
                                    qWrk = CType(.Item("qStr04"), String)
                                Case 7
                                    qWrk = CType(.Item("qStr05"), String)
                                Case 8
                                    qWrk = CType(.Item("qStr06"), String)
                                Case 9
                                    qWrk = CType(.Item("qStr07"), String)
                                Case 10
                                    qWrk = CType(.Item("qStr08"), String)
                                Case 11
                                    qWrk = CType(.Item("qStr09"), String)
                                Case 12
                                    qWrk = CType(.Item("qStr10"), String)
                                Case 13
                                    qWrk = CType(.Item("qStr11"), String)
                                Case 14
                                    qWrk = CType(.Item("qStr12"), String)
                                Case 15
                                    qWrk = CType(.Item("qStr13"), String)
                                Case 16
                                    qWrk = CType(.Item("qStr14"), String)
                                Case 17
                                    qWrk = CType(.Item("qStr15"), String)
                                Case 18
                                    qWrk = CType(.Item("qStr16"), String)
                                Case 19
                                    qWrk = CType(.Item("qStr17"), String)
                                Case 20
                                    qWrk = CType(.Item("qStr18"), String)
                                Case 21
                                    qWrk = CType(.Item("qStr19"), String)
                                Case 22
                                    qWrk = CType(.Item("qStr20"), String)
                                Case 23
                                    qWrk = CType(.Item("qStr21"), String)
                                Case 24
                                    qWrk = CType(.Item("qStr22"), String)
                                Case 25
                                    qWrk = CType(.Item("qStr23"), String)
                                Case 26
                                    qWrk = CType(.Item("qStr24"), String)
                                Case 27
                                    qWrk = CType(.Item("qStr25"), String)
                                Case 28
                                    qWrk = CType(.Item("qStr26"), String)
                                Case 29
                                    qWrk = CType(.Item("qStr27"), String)
                                Case 30
                                    qWrk = CType(.Item("qStr28"), String)
                                Case 31
                                    qWrk = CType(.Item("qStr29"), String)
                                Case 32
                                    qWrk = CType(.Item("qStr30"), String)
                                Case 33
                                    qWrk = CType(.Item("qStr31"), String)
                                Case 34
                                    qWrk = CType(.Item("qStr32"), String)
                                Case 35
                                    qWrk = CType(.Item("qStr33"), String)
                                Case 36
                                    qWrk = CType(.Item("qStr34"), String)
                                Case 37
                                    qWrk = CType(.Item("qStr35"), String)
                                Case 38
                                    qWrk = CType(.Item("qStr36"), String)
                                    '日付
                                Case 39
                                    qWrk = CType(.Item("qDte01"), String)
                                Case 40
                                    qWrk = CType(.Item("qDte02"), String)
                                Case 41
                                    qWrk = CType(.Item("qDte03"), String)
                                Case 42
                                    qWrk = CType(.Item("qDte04"), String)
                                Case 43
                                    qWrk = CType(.Item("qDte05"), String)
                                Case 44
                                    qWrk = CType(.Item("qDte06"), String)
                                Case 45
                                    qWrk = CType(.Item("qDte07"), String)
                                Case 46
                                    qWrk = CType(.Item("qDte08"), String)
                                Case 47
                                    qWrk = CType(.Item("qDte09"), String)
                                Case 48
                                    qWrk = CType(.Item("qDte10"), String)
                                Case 49
                                    qWrk = CType(.Item("qDte11"), String)
                                Case 50
                                    qWrk = CType(.Item("qDte12"), String)
                                    '実数
                                Case 51
                                    qWrk = CType(.Item("dNum01"), String)
                                Case 52
                                    qWrk = CType(.Item("dNum02"), String)
                                Case 53
                                    qWrk = CType(.Item("dNum03"), String)
                                Case 54
                                    qWrk = CType(.Item("dNum04"), String)
                                Case 55
                                    qWrk = CType(.Item("dNum05"), String)
                                Case 56
                                    qWrk = CType(.Item("dNum06"), String)
                                Case 57
                                    qWrk = CType(.Item("dNum07"), String)
                                Case 58
                                    qWrk = CType(.Item("dNum08"), String)
                                Case 59
                                    qWrk = CType(.Item("dNum09"), String)
                                Case 60
                                    qWrk = CType(.Item("dNum10"), String)
                                Case 61
                                    qWrk = CType(.Item("dNum11"), String)
                                Case 62
                                    qWrk = CType(.Item("dNum12"), String)
                                    'ﾁｪｯｸ
                                Case 63
                                    qWrk = CType(.Item("bChk01"), String)
                                Case 64
                                    qWrk = CType(.Item("bChk02"), String)
                                Case 65
                                    qWrk = CType(.Item("bChk03"), String)
                                Case 66
                                    qWrk = CType(.Item("bChk04"), String)
                                Case 67
                                    qWrk = CType(.Item("bChk05"), String)
                                Case 68
                                    qWrk = CType(.Item("bChk06"), String)
                                Case 69
                                    qWrk = CType(.Item("bChk07"), String)
                                Case 70
                                    qWrk = CType(.Item("bChk08"), String)
                                Case 71
                                    qWrk = CType(.Item("bChk09"), String)
                                Case 72
                                    qWrk = CType(.Item("bChk10"), String)
                                Case 73
                                    qWrk = CType(.Item("bChk11"), String)
                                Case 74
                                    qWrk = CType(.Item("bChk12"), String)

                                    '---------------------------------------------------------------------------------------------
                                Case 77
                                    ' Columns 77, 78, 80 and 85 carry the stored history row
                                    ' count, history check count, history numeric value and the
                                    ' other row count as plain strings.
                                    qWrk = CType(.Item("nAahRowS"), String)
                                Case 78
                                    qWrk = CType(.Item("nAahChkS"), String)
                                Case 79
                                    ' Columns 79 and 83 are not copied raw: the integer date
                                    ' fields are converted with `FormatDate(…, False, 11)` so the
                                    ' list shows formatted dates.
                                    qWrk = AppUtilities.FormatDate(CInt(.Item("nAahDteLast")), False, 11)
                                Case 80
                                    qWrk = CType(.Item("dAahNum2"), String)
                                Case 83
                                    qWrk = AppUtilities.FormatDate(CInt(.Item("nUpdDte")), False, 11)
                                Case 85
                                    qWrk = CType(.Item("nXpdRowS"), String)


                                    '---------------------------------------------------------------------------------------------
                                Case 86
                                    ' Column 86 holds the record id `qIdz`, which identifies the
                                    ' database row for each list row.
                                    qWrk = CType(.Item("qIdz"), String)
                                Case Else
                                    ' Columns 75, 76, 81, 82 and 84 fall here and are set to an
                                    ' empty string. Every column from 3 to 86 is assigned on each
                                    ' row, so no value survives from a previous load.
                                    qWrk = ""
                            End Select
                            ' Each pass stores the value chosen by the Select for column `nWrk`
                            ' into the current row.
                            AppData.q1AasA(nWrk, nRowNow) = qWrk
                        Next nWrk
                    Loop
                    ' The reader is closed before the command and connection are disposed, because
                    ' the connection cannot be closed cleanly while a reader on it is still open.
                    .Close()
                End With

                .Dispose()
            End With

            With o1Cnn
                .Close()
                .Dispose()
            End With

            With DialogLauncher.ListWindow.GridSheet
                .Redraw = False
                ' Setting `MaxRows` to 0 before the real count clears all rows left from the
                ' previous list, then recreates exactly `nRowNow` rows. Redraw is held off so the
                ' grid repaints once.
                .MaxRows = 0
                .MaxRows = nRowNow

                '1行目
                SheetHelpers.ApplyScreenColors(1)
                ' Queues a Ctrl+Down keystroke to the active application after colouring the first
                ' row.
                System.Windows.Forms.SendKeys.Send("^{Down}")

                With DialogLauncher.ListWindow.ProgressBar
                    ' Shows the bar as full for half a second so the completion is visible; the
                    ' exit label then resets it to 0.
                    .Value = .Maximum
                    AppUtilities.a_Sleep(0.5)
                    .Refresh()
                End With

                .Redraw = True
            End With

        Catch ex As Exception
            ' `Err()` reflects the caught exception, so its number and description are passed back
            ' to the caller. `bRet` is still False at this point.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

            ' On the error path the normal close/dispose steps may have been skipped, so command
            ' and connection are disposed here before leaving.
            o1Cmd.Dispose()
            o1Cnn.Dispose()

            GoTo LodAas_Exit
        End Try

        bRet = True

LodAas_Exit:
        ' Runs on success, on a failed open and after an exception, so the progress bar always
        ' ends empty.
        With DialogLauncher.ListWindow.ProgressBar
            .Value = 0
            .Refresh()
        End With

        Return bRet
    End Function

    ''' <summary>
    ''' Holds the formatted last-update time read by `LoadRecordDetail`. It is kept here rather than
    ''' on the sheet (only the date goes to cell 11,12) so that a later save can use it.
    ''' </summary>
    Private q1UpdTme As String = ""             '前回更新時刻（読込・保存で控える。日付は 11列 12行）

    '------------------------------------------------------------------------------------------------------------------------------------------
    Private Function LoadRecordDetail(
                     Optional ByRef nRetErr As Integer = 0, _
                     Optional ByRef qRetErr As String = "") As Boolean

        ' Events stay suppressed while the windows are being filled. They are re-enabled at
        ' `LodAax_Exit`, which both the success path and the Catch path reach.
        AppUtilities.EventsEnabled = False

        Const C_bRet = False

        Dim bRet As Boolean = C_bRet
        Dim bImg As Boolean = False

        '定数
        Const C_qTag As String = "[LoadRecordDetail] "

        'キー
        Dim nWrk As Integer = 0
        Dim nRowS As Integer = 0
        Dim nChkS As Integer = 0

        Dim qSQL As String = ""

        ' The record to load is the one currently selected, identified by its `qIdz` value.
        Dim qIdz As String = SheetHelpers.GetCurrentId()
        Dim qImgFil As String = ""

        Dim qUpdDte As String = ""
        Dim qUpdTme As String = ""

        ' Only some slots are used: `qRslAab` 1–5, `qRslAah` 1, `qRslAah1` 1–3, `qRslAah2` 1–8,
        ' `qRslAah3` 1 and `qRslXpd1` 0–4. The rest stay Nothing.
        Dim qRslAab(6) As String
        Dim qRslAah(2) As String

        Dim qRslAah1(4) As String
        Dim qRslAah2(9) As String
        Dim qRslAah3(2) As String

        Dim qRslXpd1(5) As String

        'SQL文
        qSQL = _
                "SELECT * FROM TblAax WHERE [qIdz]=?;"

        'オブジェクト
        Dim o1Cnn As New System.Data.OleDb.OleDbConnection
        Dim o1Cmd As New System.Data.OleDb.OleDbCommand

        Try

            '接続
            If MdbHelper.bMdb_Open(
                o1Cnn,
                AppData.q1FilA(SheetHelpers.o1App.nGrpNow),
                MdbHelper.z2PwdKob5,
                nRetErr,
                qRetErr) = C_bRet Then GoTo LodAax_Exit

            With o1Cmd
                .Connection = o1Cnn
                .CommandText = qSQL
                .CommandType = CommandType.Text
                ' OLE DB binds parameters by position to the `?` placeholder, so the name is only
                ' a label. `If(qIdz, "")` sends an empty string instead of Nothing when no id is
                ' selected.
                .Parameters.AddWithValue("@qIdz", If(qIdz, ""))
                With .ExecuteReader
                    ' Only the first matching row is read. If no row matches, the result strings
                    ' stay Nothing, `nRowS` and `nChkS` stay 0 and the date/time are empty, but
                    ' the windows below are still written with those values.
                    If .Read = True Then
                        qRslAab(1) = CType(.Item("qClpStr"), String)
                        qRslAab(2) = CType(.Item("qClpDte"), String)
                        qRslAab(3) = CType(.Item("qClpEra"), String)
                        qRslAab(4) = CType(.Item("qClpNum"), String)
                        qRslAab(5) = CType(.Item("qClpChk"), String)

                        qRslAah1(1) = CType(.Item("qClpOboNor"), String)
                        qRslAah1(2) = CType(.Item("qClpOboCld"), String)
                        qRslAah1(3) = CType(.Item("qClpOboBak"), String)

                        ' Slot 0 of the `Xpd` set holds the stored row count rather than a
                        ' clipboard string; it ends up in `TxtXpd0`.
                        qRslXpd1(0) = CType(.Item("nXpdRowS"), String)
                        qRslXpd1(1) = CType(.Item("qClpXpdStr"), String)
                        qRslXpd1(2) = CType(.Item("qClpXpdDte"), String)
                        qRslXpd1(3) = CType(.Item("qClpXpdNum"), String)
                        qRslXpd1(4) = CType(.Item("qClpXpdChk"), String)

                        qRslAah(1) = CType(.Item("qClpBcd"), String)

                        ' These two counts drive the history grid below: `nRowS` is the last row
                        ' that the stored history strings fill, and `nChkS` feeds the header
                        ' total.
                        nRowS = CType(.Item("nAahRowS"), Integer)
                        nChkS = CType(.Item("nAahChkS"), Integer)
                        qRslAah2(1) = CType(.Item("qClpAahChk"), String)
                        qRslAah2(2) = CType(.Item("qClpAahDte"), String)
                        qRslAah2(3) = CType(.Item("qClpAahStr1"), String)
                        qRslAah2(4) = CType(.Item("qClpAahStr2"), String)
                        qRslAah2(5) = CType(.Item("qClpAahStr3"), String)
                        qRslAah2(6) = CType(.Item("qClpAahStr4"), String)
                        qRslAah2(7) = CType(.Item("qClpAahNum1"), String)
                        qRslAah2(8) = CType(.Item("qClpAahNum2"), String)

                        qRslAah3(1) = CType(.Item("qAasX"), String)

                        ' The stored update date and time are integers. They are converted to
                        ' display strings here so that the sheet, the label and `q1UpdTme` all use
                        ' the same text.
                        qUpdDte = AppUtilities.FormatDate(CType(.Item("nUpdDte"), Integer), False, 11)
                        qUpdTme = AppUtilities.FormatTime(CType(.Item("nUpdTme"), Integer))
                    End If

                    .Close()
                End With

                .Dispose()
            End With

            ' The connection is released before any UI work, so the windows are filled from the
            ' local strings only.
            With o1Cnn
                .Close()
                .Dispose()
            End With

            '書き込み
            With DialogLauncher.EntryWindow
                'comp.書き込み
                '文字
                SheetHelper.aXta_SetClpFlx(.XtaAab1, 2, 1, 2, 36, qRslAab(1), 1, False)

                'br.日付
                SheetHelper.aXta_SetClpFlx(.XtaAab1, 8, 1, 8, 12, qRslAab(2), 1, False)

                'br.年号
                SheetHelper.aXta_SetClpFlx(.XtaAab1, 9, 1, 9, 12, qRslAab(3), 1, False)

                'br.番号
                SheetHelper.aXta_SetClpFlx(.XtaAab1, 8, 13, 8, 24, qRslAab(4), 1, False)

                'br.性別
                SheetHelper.aXta_SetClpFlx(.XtaAab1, 8, 25, 8, 36, qRslAab(5), 1, False)

                'chk
                SheetHelpers.FormatNumberCells()

                'txt
                'OBOの書き込み
                .TxtObo1.Text = qRslAah1(1)
                ' Each memo box receives its stored string unchanged.
                .TxtObo2.Text = qRslAah1(2)
                .TxtObo3.Text = qRslAah1(3)

                '2018/5/23 前回更新の書き込み
                .TxtXpd0.Text = qRslXpd1(0)
                ' `TxtXpd0` shows the stored row count, while `TxtXpd1`–`TxtXpd4` receive the four
                ' stored clipboard strings of that section.
                .TxtXpd1.Text = qRslXpd1(1)
                .TxtXpd2.Text = qRslXpd1(2)
                .TxtXpd3.Text = qRslXpd1(3)
                .TxtXpd4.Text = qRslXpd1(4)

                'BCDの書込み
                .TxtBcd1.Text = qRslAah(1)

                '経過期間の書込み
                .TxtMyn1.Text = qRslAah3(1)


                '2018/5/15 前回更新日時の書込み（時刻はシートに置かず、保存のために控える）
                SheetHelper.aXta_SetTxt(.XtaAab1, 11, 12, qUpdDte, 1)
                ' Only the date goes into the sheet cell; the time is kept in the module field for
                ' the next save.
                q1UpdTme = qUpdTme

                '年齢の計算
                SheetHelpers.aZzc_AgeYearS()

                'img
                qImgFil = SheetHelpers.BuildImageFileName(0, qIdz, ".png", bImg)
                ' `bImg` is the flag passed to `BuildImageFileName` together with the built name.
                ' When it is True the image file is shown at cell 11,1; otherwise the cell's image
                ' is cleared, so no picture from the previous record remains.
                If bImg = True Then
                    SheetHelper.aXta_SetImgFil(.XtaAab1, 11, 1, qImgFil, 2)
                Else
                    SheetHelper.aXta_SetImgObj(.XtaAab1, 11, 1, Nothing, 2)
                End If

                ' The label combines the same formatted date and time, separated by a bar, that
                ' were written to the sheet and to `q1UpdTme`.
                .LblDtx1.Text = "≪前回更新日時：" & qUpdDte & "｜" & qUpdTme & "≫"
            End With

            '最大行の設定
            With DialogLauncher.HistoryWindow
                .Grid.Redraw = False
                ' The history grid is first given its configured maximum row count and gridlines,
                ' so the stored strings are pasted into a grid of known size.
                SheetHelper.aXta_Row0Max(.Grid, SheetHelpers.o1Max.nAahRowS)
                SheetHelper.aXta_GridLin(.Grid)
                ' Column 1 is pasted with mode 2 and columns 2–8 with mode 1, each covering rows 1
                ' to `nRowS`. The loop maps `qRslAah2` slot n to column n.
                SheetHelper.aXta_SetClpFlx(.Grid, 1, 1, 1, nRowS, qRslAah2(1), 2, False)
                For nWrk = 2 To 8
                    SheetHelper.aXta_SetClpFlx(.Grid, nWrk, 1, nWrk, nRowS, qRslAah2(nWrk), 1, False)
                Next nWrk

                'ヘッダフッタの計算
                SheetHelpers.UpdateHistoryHeaderTotal(nChkS)
                ' The header total and the sums are computed only after all eight columns are
                ' filled, because they are derived from the grid contents.
                SheetHelpers.aZzc_AahSum()

                .Grid.Redraw = True
            End With

        Catch ex As Exception
            ' The exception's number and description are handed back; events are still re-enabled
            ' at the exit label before False is returned.
            With Err()
                nRetErr = .Number
                qRetErr = .Description
            End With

            o1Cmd.Dispose()
            o1Cnn.Dispose()

            GoTo LodAax_Exit
        End Try

        bRet = True

LodAax_Exit:
        AppUtilities.EventsEnabled = True
        Return bRet
    End Function

    '------------------------------------------------------------------------------------------------------------------------------------------
    Private Function bZzf_LodCol(
                     Optional ByRef nRetErr As Integer = 0, _
                     Optional ByRef qRetErr As String = "") As Boolean

        ' As in the other loaders, the result stays False unless reading finishes or the user
        ' chooses to ignore a read error.
        Const C_bRet = False

        Dim bRet As Boolean = C_bRet

        '定数
        Const C_qTag As String = "[bZzf_LodCol] "
        Const C_qMsgNG As String = "ご使用ＰＣ内で、軽微なファイルエラーがありました。" & vbCrLf & vbCrLf & _
        "そのまま無視して続行しても、あまり問題ありません。" & vbCrLf & vbCrLf & _
        "無視して、続行しますか？" & vbCrLf & _
        "（無視しない場合、エラー内容の確認と再試行を選べます）"
        Const C_qMsgTtl As String = "■ ファイルエラー ■"
        ' Receives the button chosen in the error dialog; only the value 2 is treated as "do not
        ' ignore".
        Dim nBtn As Integer

        'キー
        Dim bExs As Boolean = False
        Dim nLin As Integer = 0
        Dim qLin As String = ""

        '存在チェック
        If AppUtilities.b_Dir1(AppData.q1FilCol,
                        bExs,
                        nRetErr,
                        qRetErr) = C_bRet Then Return bRet

        'なければ終了
        If bExs = False Then
            ' A missing width file is not an error: the current `o1ColA` values are kept and True
            ' is returned. Only a failure of the existence check itself returns False.
            bRet = True
            Return bRet
        End If

        '読込み
        Dim o1StmR As System.IO.StreamReader = Nothing
        Try
            ' The file is decoded as Shift_JIS, so it must be written with that encoding for the
            ' width strings to round-trip.
            o1StmR = New System.IO.StreamReader(AppData.q1FilCol, System.Text.Encoding.GetEncoding("shift_jis"))
            With o1StmR
                For nLin = 1 To SheetHelpers.o1Max.MaxClasses
                    'ファイルを読み込む
                    qLin = .ReadLine
                    '属性
                    If qLin <> "" Then
                        ' An empty line leaves the existing width unchanged. In VB, `ReadLine`
                        ' returning Nothing at end of file also compares equal to "", so a short
                        ' file leaves the remaining classes as they were.
                        o1ColA(nLin).AasClipboardWidth = qLin
                    End If

                    qLin = .ReadLine
                    If qLin <> "" Then
                        o1ColA(nLin).AabClipboardWidth = qLin
                    End If

                    qLin = .ReadLine
                    If qLin <> "" Then
                        o1ColA(nLin).AahClipboardWidth = qLin
                    End If

                    qLin = .ReadLine
                    If qLin <> "" Then
                        o1ColA(nLin).XpdClipboardWidth = qLin
                    End If
                Next nLin

                ' The reader is closed on the normal path here. The Catch block disposes it
                ' separately, so the file handle is released on both paths.
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            If o1StmR IsNot Nothing Then o1StmR.Dispose()
            AppUtilities.q0Msg = C_qMsgNG
            AppUtilities.q0Ttl = C_qMsgTtl
            nBtn = AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            ' Any other answer falls through to success: widths read before the failure stay
            ' applied and the function returns True without error details.
            If nBtn = 2 Then
                With Err()
                    nRetErr = .Number
                    qRetErr = .Description
                End With
                GoTo LodCol_Exit
            End If
        End Try

        ' Reached after a full read or after the user chose to ignore a read error.
        bRet = True

LodCol_Exit:
        Return bRet
    End Function

#End Region
End Module
