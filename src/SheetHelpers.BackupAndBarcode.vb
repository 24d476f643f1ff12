' Backs up and restores the customer database files and fills in the age and years lines of the
' entry sheet. It also runs the barcode and range-change flows on the list grid. Automatic backup
' copies each group's file to a matching .bak file in the database folder, after a set number of
' days since the last successful copy. Manual backup and restore copy the database, .lcl and img
' files to or from a folder the user picks, with GoTo labels for retry loops. The dialog flows
' talk through shared globals: AppUtilities.q0Msg/q0Ttl are filled before each n_MsgBox call, and
' Barcode.Entered/ChangeRange.Entered are reset before RunCommand and read after it to tell
' whether the dialog was confirmed.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

Partial Module SheetHelpers

    Private CachedValue As String

    ''' <summary>
    ''' Reads one cell for each header index above zero and passes both strings to aZzc_GetAgeYearS,
    ''' which returns the age and years texts through qAge and qYearS. The results are written as
    ''' labelled text at the sheet's last column with 13 and 14.
    ''' </summary>
    Public Sub aZzc_AgeYearS()

        Dim oFrm As Aab1Form

        Dim qBir, qBir8d, qAge, qYearS, qStr As String

        'オブジェクト定義
        oFrm = DialogLauncher.EntryWindow

        '変数初期化
        qBir = ""
        qBir8d = ""
        qAge = ""
        qYearS = ""
        qStr = ""

        '《 データあり 》ならば
        If HeaderState.nHedAge > 0 Then
            With oFrm
                qBir8d = SheetHelper.qXta_Get(.XtaAab1, 8, HeaderState.nHedAge, 1, False)
            End With 'oFrm
        End If

        '《 データあり 》ならば
        If HeaderState.nHedYearS > 0 Then
            With oFrm
                qBir = SheetHelper.qXta_Get(.XtaAab1, 8, HeaderState.nHedYearS, 1, False)
            End With 'oFrm
        End If

        'オブジェクト開放
        oFrm = Nothing

        '年齢／年数計算
        SheetHelpers.aZzc_GetAgeYearS(qBir8d, qBir, qAge, qYearS)

        '《 画面表示 》
        With DialogLauncher.EntryWindow

            qStr = "年齢： " & qAge & "歳"
            SheetHelper.aXta_SetTxt(.XtaAab1, .XtaAab1.MaxColumns, 13, qStr, 1)
            qStr = "年数： " & qYearS & "年"
            SheetHelper.aXta_SetTxt(.XtaAab1, .XtaAab1.MaxColumns, 14, qStr, 1)

        End With
    End Sub

    ''' <summary>
    ''' With "bak" it makes the automatic backup copies, with "res" it restores them after
    ''' confirmation, and any other value does nothing. The whole routine returns at once when
    ''' Features.bBakAuto is False.
    ''' </summary>
    Public Sub aZzc_BakResA(ByVal qKnd As String)

        Dim blExi As Boolean
        Dim blCpy As Boolean

        Dim lDatDif As Long

        Dim nGrp As Integer
        Dim qGrp, qFil, qMsgStr As String


        '初期処理
        lDatDif = 0

        qGrp = ""
        qFil = ""
        qMsgStr = ""


        '《 自動バックアップ・設定しない 》なら終了
        If Features.bBakAuto = False Then Exit Sub

        Select Case qKnd

            '《 自動バックアップ 》
            Case Is = "bak"

                '《 自動バックアップ・設定しない 》なら終了
                If AppData.n1BakAuto <> 1 Then Exit Sub

                '《 初回 》ならば
                If o1App.UpdateLevel = 0 Then
                    ' 366 days is more than every minimum checked below, so the first backup is
                    ' never skipped for being too recent.
                    lDatDif = 366
                    '《 初回でない 》
                Else
                    Try
                        ' UpdateLevel is set only after a backup in which every copy succeeded. If
                        ' it can't be turned into a date, the backup is skipped rather than
                        ' forced.
                        lDatDif = DateDiff(DateInterval.Day, CDate(AppUtilities.FormatDate(o1App.UpdateLevel, False, 11)), Now())
                    Catch ex As Exception
                        Exit Sub
                    End Try
                End If

                '共通定義
                Select Case DataLoader.LocalSettings.nCboBakAuto
                    Case 2
                        If lDatDif < 3 Then Exit Sub
                    Case 3
                        If lDatDif < 15 Then Exit Sub
                    Case 4
                        If lDatDif < 45 Then Exit Sub
                End Select

                ' MaxGroups is inclusive, so MaxGroups + 1 files are written, one per group. The
                ' update stamp after the loop is set only when every copy returned True.
                blCpy = True
                For nGrp = 0 To o1Max.MaxGroups

                    ' Prefixes "000" before cutting to three characters, giving the same
                    ' kob5x000-style name that the restore branch looks for.
                    qGrp = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)
                    qFil = o1App.NotifyDatabase & "kob5x" & qGrp & ".bak"

                    ' A failed copy does not stop the loop, so the other groups are still copied.
                    ' The stamp stays old, so the next call tries again.
                    If AppUtilities.TryCopyFile(True, AppData.q1FilA(nGrp), qFil, 0, "") = False Then blCpy = False

                Next nGrp

                '更新した旨、更新日時を登録する
                If blCpy Then o1App.UpdateLevel = AppUtilities.n_Dte("now")


                '《 手動リストア 》
            Case Is = "res"

                aZzc_SetMdb()

                ' Only group 000's backup is checked for existence and dated here. The other group
                ' files are checked for existence before the restore copies them.
                qFil = o1App.NotifyDatabase & "kob5x000.bak"
                ' Existence comes back through blExi; the function's own return is stored in
                ' DummyFlag and not used.
                AppUtilities.DummyFlag = AppUtilities.b_Dir1(qFil, blExi, 0, "")
                If blExi = False Then
                    AppUtilities.q0Msg = "自動バックアップしたＤＢファイルが存在しません。"
                    AppUtilities.q0Ttl = "■ 自動リストア ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                    Exit Sub
                End If

                AppUtilities.q0Msg = "自動リストア（復元）は、自動バックアップしたＤＢファイルを既存分に上書きして復元します。" & vbCrLf & vbCrLf _
                            & "（一度上書きされたＤＢファイルを元に戻すことはできません）" & vbCrLf & vbCrLf _
                            & "そのことをご理解の上、実行してください。"
                AppUtilities.q0Ttl = "■ 自動リストア ■"
                ' Only a notice: the result is discarded, and the yes/no prompt further down is
                ' what lets the restore go on.
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

Rtr:
                ' If reading the write time fails, b_ErrRetry decides between giving up and
                ' jumping back to Rtr. This repeats until the read succeeds or the user declines.
                Try
                    ' DateDiff by Day counts calendar-day boundaries, so a file written late
                    ' yesterday gives 1 even if fewer than 24 hours have passed.
                    lDatDif = DateDiff(DateInterval.Day, System.IO.File.GetLastWriteTime(qFil) _
                                                        , Now())
                Catch
                    If RetryDialog.b_ErrRetry(Err.Number, "ファイルエラー", Err.Description) = False Then Exit Sub
                    GoTo Rtr
                End Try

                ' Example: a 12-day-old backup falls to Case Else and shows 12 as full-width
                ' digits followed by 日前.
                Select Case lDatDif
                    Case Is = 0
                        qMsgStr = "本日"
                    Case Is = 1
                        qMsgStr = "昨日"
                    Case Is = 2
                        qMsgStr = "一昨日"
                    Case Else
                        qMsgStr = StrConv(lDatDif.ToString, VbStrConv.Wide) & "日前"
                End Select

                AppUtilities.q0Msg = qMsgStr & "に自動バックアップしたＤＢファイルがあります。" & vbCrLf & vbCrLf _
                            & "それらを使用して、自動リストア（復元）しますか？"
                AppUtilities.q0Ttl = "■ 自動リストア ■"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

                ' Starts at 1 because group 0's file was already checked above.
                For nGrp = 1 To o1Max.MaxGroups
                    qGrp = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)
                    qFil = o1App.NotifyDatabase & "kob5x" & qGrp & ".bak"
                    AppUtilities.DummyFlag = AppUtilities.b_Dir1(qFil, blExi, 0, "")
                    If blExi = False Then
                        AppUtilities.q0Msg = "自動バックアップしたＤＢファイルが存在しません。"
                        AppUtilities.q0Ttl = "■ 自動リストア ■"
                        AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                        Exit Sub
                    End If
                Next nGrp

                blCpy = True

                ' Each backup overwrites the live group file. The loop carries on past a failed
                ' copy, and the message after it does not say which group failed.
                For nGrp = 0 To o1Max.MaxGroups

                    qGrp = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)
                    qFil = o1App.NotifyDatabase & "kob5x" & qGrp & ".bak"

                    If AppUtilities.TryCopyFile(True, qFil, AppData.q1FilA(nGrp), 0, "") = False Then blCpy = False

                Next nGrp

                If blCpy = False Then
                    AppUtilities.q0Msg = "自動リストア（復元）途中で、エラーがありました。"
                    AppUtilities.q0Ttl = "■ 自動リストア ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                    Exit Sub
                End If

                AppUtilities.q0Msg = "自動リストア（復元）を完了いたしました。"
                AppUtilities.q0Ttl = "■ 自動リストア ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)


            Case Else
                Exit Sub

        End Select
    End Sub

    ''' <summary>
    ''' Runs a manual backup ("bak") or restore ("res") through a folder picker, using the passed
    ''' label as a progress display. Every exit goes through the Msg label, which puts back the
    ''' label text saved at the start.
    ''' </summary>
    Public Sub aZzc_BakResM(ByVal oXlb As GrapeCity.Win.Buttons.GcLabel, ByVal qKnd As String)

        Dim lDrvSiz, lDrvFre As Long
        Dim nFilCpyNum As Integer
        Dim qFilPthBak, qFilCpyDiv As String
        Dim qCopy, qFilCpy, qFilCpySrc, qFilCpyTar, qFilMakTar, qMsgStr, qTtl, qLblStr As String

        Dim oDrvInf As System.IO.DriveInfo


        ' Starting folder for the picker. When the user retries through Fol, the last chosen path
        ' is offered instead.
        qFilPthBak = "c:\"


        Dim bFil As Boolean


        '初期処理
        qCopy = ""
        qFilCpy = ""
        qFilCpyDiv = ""
        qFilCpySrc = ""
        qFilCpyTar = ""
        qFilMakTar = ""
        qMsgStr = ""
        qTtl = ""
        qLblStr = ""
        lDrvSiz = 0
        lDrvFre = 0

        With oXlb
            qLblStr = .Text
        End With 'oXlb

        Select Case qKnd

            '《 手動バックアップ 》
            Case Is = "bak"
                qCopy = "手動バックアップ"
                qTtl = "■ 手動バックアップ ■"
                qFilCpyDiv = "（ＵＳＢメモリ等の）バックアップ先を指定してください。"
                qMsgStr = "に、手動バックアップを実行します。" & vbCrLf & vbCrLf _
                        & "（同一ＤＢファイルが存在する場合は上書きします）" & vbCrLf & vbCrLf _
                        & "よろしいですか？"
                AppUtilities.q0Msg = "（ＤＢファイルの）手動バックアップを実行します。" & vbCrLf & vbCrLf _
                            & "（バックアップ先メディアとして、大容量のＵＳＢメモリ等をご用意ください）" & vbCrLf & vbCrLf _
                            & "よろしいですか？"
                ' Declining jumps to Msg, which only restores the label.
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, qTtl, 30, True) <> 1 Then GoTo Msg


                '《 手動リストア 》
            Case Is = "res"
                qCopy = "手動リストア"
                qTtl = "■ 手動リストア ■"
                qFilCpyDiv = "バックアップデータのある（ＵＳＢメモリ等の）バックアップ元を指定してください。"
                qMsgStr = "から、ＤＢファイルを手動リストア（復元）します。" & vbCrLf & vbCrLf _
                        & "（『顧客番 5.0』の既存ＤＢファイルは、すべて上書きされます）" & vbCrLf & vbCrLf _
                        & "よろしいですか？"
                AppUtilities.q0Msg = "手動リストア（復元）は、バックアップ元（ＵＳＢメモリ等）にあるＤＢファイルを既存分に上書きして復元します。" & vbCrLf & vbCrLf _
                            & "（一度上書きされたＤＢファイルを元に戻すことはできません）" & vbCrLf & vbCrLf _
                            & "そのことをご理解の上、実行してください。"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, qTtl, 30, True)
                AppUtilities.q0Msg = "（ＤＢファイルの）手動リストア（復元）を実行します。" & vbCrLf & vbCrLf _
                            & "よろしいですか？"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, qTtl, 30, True) <> 1 Then GoTo Msg


            Case Else
                GoTo Msg

        End Select


' Retry target after a database copy error, so the user can pick a different folder.
Fol:
        qFilPthBak = AppUtilities.q_FolRef(qFilCpyDiv, qFilPthBak, False)
        ' An empty result from the picker counts as cancel.
        If qFilPthBak = "" Then GoTo Msg

        Select Case qKnd
            Case Is = "bak"

                ' Only backup checks free space, using mZzc_DatCapacity for the bytes needed. If
                ' the drive is not ready the check is skipped and the copy goes ahead.
                lDrvSiz = mZzc_DatCapacity()

                oDrvInf = New System.IO.DriveInfo(qFilPthBak)
                With oDrvInf
                    If .IsReady Then
                        lDrvFre = (.TotalFreeSpace)
                        ' Example: 2,000,000,000 bytes of data against 1,500,000,000 free shows
                        ' both figures and ends at Msg, not Fol, so the user has to start again.
                        If lDrvFre < lDrvSiz Then
                            AppUtilities.q0Msg = "バックアップ先の空き容量が、不足しています。" & vbCrLf & vbCrLf _
                                    & "●『顧客番』データ容量： " & Format(lDrvSiz, "#,###,###,###,###,##0") & "バイト" & vbCrLf _
                                    & "◯バックアップ先空き容量： " & Format(lDrvFre, "#,###,###,###,###,##0") & "バイト" & vbCrLf & vbCrLf _
                                    & "別の（ＵＳＢメモリ等の）バックアップ先を指定してください。"
                            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, qTtl, 30, True)
                            GoTo Msg
                        End If
                    End If
                End With 'oDrvInf
        End Select

        AppUtilities.q0Msg = "「" & qFilPthBak & "」" & vbCrLf & qMsgStr
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, qTtl, 30, True) <> 1 Then GoTo Msg

        With oXlb
            ' Refresh repaints the label now, before the copies below run on the same thread.
            .Text = qCopy & "処理中です・・・"
            .Refresh()
        End With 'oXlb

        Select Case qKnd
            Case Is = "bak"
                '《 データ 》
                'ＭＤＢ
                bFil = AppUtilities.TryCopyFilesByPattern(True, o1App.NotifyDatabase, "kob5x*.*", qFilPthBak, nFilCpyNum, qFilCpy)
                ' The .lcl files are copied only after the database files succeed. In backup their
                ' result goes unused.
                If bFil Then
                    'ＬＣＬ
                    AppUtilities.DummyFlag = AppUtilities.TryCopyFilesByPattern(True, AppUtilities.q_AppPth(True), "*.lcl", qFilPthBak, nFilCpyNum, qFilCpy)
                Else
                    ' Jumps to the shared error prompt in the restore branch. Accepting retry goes
                    ' back to Fol, not to the copy itself.
                    GoTo TarErr
                End If

            Case Is = "res"
                '《 データ 》
                'ＭＤＢ
                bFil = AppUtilities.TryCopyFilesByPattern(True, qFilPthBak, "kob5x*.*", o1App.NotifyDatabase, nFilCpyNum, qFilCpy)
                If bFil Then
                    ' nFilCpyNum and qFilCpy are filled by the copy calls and shown in the TarErr
                    ' message.
                    bFil = AppUtilities.TryCopyFilesByPattern(True, qFilPthBak, "*.lcl", AppUtilities.q_AppPth(True), nFilCpyNum, qFilCpy)
                    If bFil Then
                        ' Reloads the lcl and col data so the program uses the restored settings.
                        ' This happens only when both the database and .lcl copies succeed.
                        AppUtilities.DummyFlag = DataLoader.LoadData("lcl", "", "", "")
                        AppUtilities.DummyFlag = DataLoader.LoadData("col", "", "", "")
                    End If
                Else
TarErr:
                    AppUtilities.q0Msg = qCopy & "途中で、エラーがありました。" & vbCrLf & vbCrLf _
                                & "エラー内容(" & nFilCpyNum & ")： " & qFilCpy & vbCrLf & vbCrLf _
                                & "再試行しますか？"
                    If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, qTtl, 30, True) <> 1 Then GoTo Msg
                    GoTo Fol
                End If

        End Select


        '《 画像 》
        'ＢＩＭ
        qFilCpySrc = o1App.NotifyDatabase & "img\"
        qFilCpyTar = AppUtilities.q_AddYen(qFilPthBak) & "img\"

' Retry target for images only, so the database files are not copied again.
Img:
        Select Case qKnd
            Case Is = "bak"
                qFilMakTar = qFilCpyTar
                ' The img folder is created on the backup medium before copying into it. Restore
                ' creates no folder.
                AppUtilities.DummyFlag = AppUtilities.b_FolMak(qFilMakTar, 0, "")
                bFil = AppUtilities.TryCopyFilesByPattern(True, qFilCpySrc, "*.*", qFilCpyTar, nFilCpyNum, qFilCpy)
                If bFil = False Then
                    AppUtilities.q0Msg = "画像等の" & qCopy & "途中で、エラーがありました。" & vbCrLf & vbCrLf _
                                & "エラー内容(" & nFilCpyNum & ")： " & qFilCpy & vbCrLf & vbCrLf _
                                & "（なお、画像等以外のデータは無事にバックアップできています）" & vbCrLf & vbCrLf _
                                & "再試行しますか？"
                    If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, qTtl, 30, True) <> 1 Then GoTo Msg
                    GoTo Img
                End If

            Case Is = "res"
                ' In restore the roles swap: qFilCpyTar, on the backup medium, is the source.
                bFil = AppUtilities.TryCopyFilesByPattern(True, qFilCpyTar, "*.*", qFilCpySrc, nFilCpyNum, qFilCpy)
                If bFil = False Then
                    AppUtilities.q0Msg = "画像等の" & qCopy & "途中で、エラーがありました。" & vbCrLf & vbCrLf _
                                & "エラー内容(" & nFilCpyNum & ")： " & qFilCpy & vbCrLf & vbCrLf _
                                & "（なお、画像等以外のデータは無事にリストアできています）" & vbCrLf & vbCrLf _
                                & "再試行しますか？"
                    If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, qTtl, 30, True) <> 1 Then GoTo Msg
                    GoTo Img
                End If
        End Select

        AppUtilities.q0Msg = qCopy & "を終了いたしました。"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, qTtl, 30, True)


Msg:
        With oXlb
            .Text = qLblStr
        End With 'oXlb

    End Sub

    ''' <summary>
    ''' True moves the state from 0 to 1 and leaves any other value, including -1, as it is; False
    ''' sets -1. aZzc_BakResA backs up only when the state is 1, so -1 stops automatic backups.
    ''' </summary>
    Public Sub aZzc_BakSetA(ByVal bNor As Boolean)

        '《 自動バックアップ・設定しない 》なら終了
        If Features.bBakAuto = False Then Exit Sub

        Select Case bNor

            '《 正常 》
            Case Is = True
                If AppData.n1BakAuto = 0 Then
                    AppData.n1BakAuto = 1
                End If

                '《 異常 》
            Case Is = False
                AppData.n1BakAuto = -1

        End Select
    End Sub

    Public Sub OpenBarcodeEntry()

        ' 0 means no barcode column is set, so the user is told and nothing opens.
        If HeaderState.BarcodeColumn = 0 Then
            AppUtilities.q0Msg = "バーコード項目が設定されていません。" & vbCrLf & vbCrLf _
                        & "（まず「項目設定」で、バーコード項目を設定してください）"
            AppUtilities.q0Ttl = "■ バーコード項目未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        Else
            ' 編集中の顧客は先に保存（または破棄）し、一括設定の後は保存された内容を読み直す
            If ConfirmSaveChanges() = False Then Exit Sub
            DialogLauncher.RunCommand("bcd1", "")
            AppUtilities.DummyFlag = LoadAaxFile()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a barcode and searches the list grid for it, starting just after the active row.
    ''' When a match is found it moves the selection there.
    ''' </summary>
    Public Sub SearchBarcodeRow()

        Dim oFrm As DepositSelectionForm
        Dim oXta As Sheet

        Dim bFnd As Boolean

        Dim nCol, nMaxRow, nActRow, nRow As Integer
        Dim oPos As Position

        bFnd = False

        ' Clearing both globals first means a cancelled dialog leaves Entered False, so no search
        ' runs on stale data.
        Barcode.Entered = False
        Barcode.Code = ""
        DialogLauncher.RunCommand("bcf1", "")
        If Barcode.Entered = False Then Return

        oFrm = DialogLauncher.ListWindow
        With oFrm
            oXta = .GridSheet
            nMaxRow = oXta.MaxRows
            oPos = oXta.ActivePosition
            ' ActivePosition.Row is zero-based, so adding 1 gives the 1-based row used by q1AasA
            ' and MoveActive.
            nActRow = oPos.Row + 1
        End With 'oFrm
        ' The data column is the configured barcode column plus 2, and the same index is used to
        ' move the cursor.
        nCol = HeaderState.BarcodeColumn + 2

        nRow = nActRow
        ' Searches round the grid and checks the active row last. Example: 10 rows with active row
        ' 9 checks 10, 1, 2 … 8, then 9, then stops.
        Do
            nRow += 1
            If nRow > nMaxRow Then nRow = 1
            If AppData.q1AasA(nCol, nRow) = Barcode.Code Then
                With oFrm
                    SheetHelper.MoveActive(.GridSheet, nCol, nRow)
                End With 'oFrm
                bFnd = True
                oFrm.GridSheet.Focus()
                Exit Do
            End If
            If nRow = nActRow Then Exit Do
        Loop

        oFrm = Nothing

        ' When a match is found and the local setting allows it, the main window then resolves the
        ' "aab" category.
        If bFnd = True And DataLoader.LocalSettings.BcfAabEnabled Then
            DialogLauncher.MainWindow.ResolveCategory("aab")
        End If

        If bFnd = False Then
            AppUtilities.q0Msg = "バーコード照合できませんでした。"
            AppUtilities.q0Ttl = "■ バーコード照合不合致 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
            ' Calls itself again to reopen the barcode dialog. This repeats until a match is found
            ' or the dialog is cancelled, adding one call level each time.
            If Features.BarcodeGenerate Then
                SearchBarcodeRow()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills in a row range from the active row, made 1-based, to the last grid row, and lets rge1
    ''' change it. It then runs chg1 and refreshes the grid only if both dialogs were confirmed.
    ''' </summary>
    Public Sub ApplyRangeChange()

        ChangeRange.Entered = False
        ChangeRange.nRowStt = CInt(DialogLauncher.ListWindow.GridSheet.ActivePosition.Row) + 1
        ChangeRange.nRowEnd = CInt(DialogLauncher.ListWindow.GridSheet.MaxRows)
        DialogLauncher.RunCommand("rge1", "")
        If ChangeRange.Entered = False Then Exit Sub
        ' Rows below 1 are not valid, so the change is not run.
        If ChangeRange.nRowStt < 1 Then Exit Sub
        If ChangeRange.nRowEnd < 1 Then Exit Sub
        ' Reset again so that chg1's own confirmation is checked and not the one left by rge1.
        ChangeRange.Entered = False
        DialogLauncher.RunCommand("chg1", "")
        If ChangeRange.Entered = False Then Exit Sub

        DialogLauncher.ListWindow.GridSheet.Refresh()
    End Sub

End Module
