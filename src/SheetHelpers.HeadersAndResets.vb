' Sets up and resets the shared state behind the list screens. The code sets number editors on
' twelve grid columns and writes role tags into a header sheet. It also opens help topics and
' deletes image files that no group's codes refer to. It clears the dialog, print, search and
' selection transfer fields, runs a wrapping one-term search over the list grid, and collects mail
' recipients before opening the mail screen. Each routine reads or writes module-level objects
' such as HeaderState, AppData, SearchState and DialogLauncher's windows rather than passing data
' through parameters.
Option Strict Off
Option Explicit On

Partial Module SheetHelpers
    '
    '   データ部（外部変数）
    '

    ''' <summary>
    ''' ヘッダー　表示フォーマット（Ａasの数値用）
    ''' </summary>
    Public Sub aZzc_HedFmtAasNum(ByRef oXta As GrapeCity.Win.ElTabelleSheet.Sheet, ByVal bZero As Boolean, ByVal bBtnC As Boolean)
        ' Sets editors on sheet columns 50 to 61, one per index 1 to 12, so index nIdx lands on
        ' column 49 + nIdx. Any exception is caught and ignored, so columns already set keep their
        ' editors and the rest are left unchanged.
        Dim nCol As Integer = 0
        Dim nIdx As Integer = 0
        Dim qFmt As String = ""
        Dim cEdi As GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor

        nCol = 50
        cEdi = New GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor
        Try

            For nIdx = 1 To 12
                ' A new editor is made on each pass so that no two columns share one editor
                ' object. The one made before the loop is replaced at once.
                cEdi = New GrapeCity.Win.ElTabelleSheet.Editors.NumberEditor
                ' The integer part gets one placeholder per digit in AppData.j1KtaNum. The comma
                ' pattern is used only where this index allows grouping. Value 10 has no case of
                ' its own and falls to Case Else, which also gives ten digits.
                If HeaderState.NumberCommaEnabled(nIdx) = True Then
                    Select Case AppData.j1KtaNum
                        Case 1 : qFmt = "#"
                        Case 2 : qFmt = "##"
                        Case 3 : qFmt = "###"
                        Case 4 : qFmt = "#,###"
                        Case 5 : qFmt = "##,###"
                        Case 6 : qFmt = "###,###"
                        Case 7 : qFmt = "#,###,###"
                        Case 8 : qFmt = "##,###,###"
                        Case 9 : qFmt = "###,###,###"
                        Case 11 : qFmt = "##,###,###,###"
                        Case 12 : qFmt = "###,###,###,###"
                        Case 13 : qFmt = "#,###,###,###,###"
                        Case 14 : qFmt = "##,###,###,###,###"
                        Case 15 : qFmt = "###,###,###,###,###"
                        Case 16 : qFmt = "#,###,###,###,###,###"
                        Case Else : qFmt = "#,###,###,###"
                    End Select
                Else
                    Select Case AppData.j1KtaNum
                        Case 1 : qFmt = "#"
                        Case 2 : qFmt = "##"
                        Case 3 : qFmt = "###"
                        Case 4 : qFmt = "####"
                        Case 5 : qFmt = "#####"
                        Case 6 : qFmt = "######"
                        Case 7 : qFmt = "#######"
                        Case 8 : qFmt = "########"
                        Case 9 : qFmt = "#########"
                        Case 11 : qFmt = "###########"
                        Case 12 : qFmt = "############"
                        Case 13 : qFmt = "#############"
                        Case 14 : qFmt = "##############"
                        Case 15 : qFmt = "###############"
                        Case 16 : qFmt = "################"
                        Case Else : qFmt = "##########"
                    End Select
                End If
                ' With zero display on, the last integer placeholder becomes 0 so that zero shows
                ' as "0". For example, 6 digits with commas gives "###,###", which becomes
                ' "###,##0".
                If bZero = True Then
                    qFmt = Left(qFmt, Len(qFmt) - 1) & "0"
                End If
                With cEdi
                    ' NumberKetaCounts(nIdx) from 1 to 4 adds that many decimal places, using 0
                    ' when zeros are shown and # when they are not. Any other value leaves the
                    ' format with no decimals. Continuing the example with 2 places and zeros
                    ' shown, "###,##0" becomes "###,##0.00".
                    If bZero = True Then
                        Select Case HeaderState.NumberKetaCounts(nIdx)
                            Case 1 : qFmt = qFmt & ".0"
                            Case 2 : qFmt = qFmt & ".00"
                            Case 3 : qFmt = qFmt & ".000"
                            Case 4 : qFmt = qFmt & ".0000"
                        End Select
                    Else
                        Select Case HeaderState.NumberKetaCounts(nIdx)
                            Case 1 : qFmt = qFmt & ".#"
                            Case 2 : qFmt = qFmt & ".##"
                            Case 3 : qFmt = qFmt & ".###"
                            Case 4 : qFmt = qFmt & ".####"
                        End Select
                    End If
                    ' Editing and display use the same pattern, with "-" as the negative sign and
                    ' every other affix left empty.
                    .Format = New GrapeCity.Win.ElTabelleSheet.Editors.NumberFormat(qFmt, "", "", "-", "", "", "")
                    .DisplayFormat = New GrapeCity.Win.ElTabelleSheet.Editors.NumberFormat(qFmt, "", "", "-", "", "", "")
                    .MaxValue = AppData.j1KtaNum
                    .MinValue = AppData.j1KtaNum * -1
                    ' The drop-down button is only forced on. When bBtnC is false the editor keeps
                    ' its default setting.
                    If bBtnC = True Then
                        .ShowDropDown = GrapeCity.Win.ElTabelleSheet.Editors.Visibility.ShowAlways
                    End If
                End With
                With oXta.Columns(nCol + nIdx - 1)
                    .Editor = cEdi
                    ' Uses a font one point larger than the current cell font size.
                    .Font = New System.Drawing.Font("MS UI Gothic", SheetHelper.CurrentSettings.CellFontSize + 1, System.Drawing.FontStyle.Regular)
                End With
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダー　ナンバー　表示
    ''' </summary>
    Public Sub aZzc_HedMark()
        ' Builds one tag string per header column. Index 0 and index 73 are never read, and
        ' indexes 1 to 72 map onto two rows of 36 cells.
        Dim nRow As Integer = 0
        Dim nCol As Integer = 0
        Dim qAry(73) As String
        Dim oXta As GrapeCity.Win.ElTabelleSheet.Sheet

        'ヘッダーにナンバーつきmarkを表示
        If (HeaderState.nHedNot > 0) Then qAry(HeaderState.nHedNot) = qAry(HeaderState.nHedNot) & "[重]"
        ' Tags are appended, not assigned, so a column holding several roles shows all their tags
        ' side by side. A role with value 0 adds nothing.
        If (HeaderState.nHedNotX > 0) Then qAry(HeaderState.nHedNotX) = qAry(HeaderState.nHedNotX) & "[重2]"
        If (HeaderState.BarcodeColumn > 0) Then qAry(HeaderState.BarcodeColumn) = qAry(HeaderState.BarcodeColumn) & "[バ]"
        If (HeaderState.BarcodeColumnExtra > 0) Then qAry(HeaderState.BarcodeColumnExtra) = qAry(HeaderState.BarcodeColumnExtra) & "[バ2]"
        If (HeaderState.nHedZip > 0) Then qAry(HeaderState.nHedZip) = qAry(HeaderState.nHedZip) & "[〒]"
        If (HeaderState.AddressColumn > 0) Then qAry(HeaderState.AddressColumn) = qAry(HeaderState.AddressColumn) & "[住]"
        If (HeaderState.SirColumn1 > 0) Then qAry(HeaderState.SirColumn1) = qAry(HeaderState.SirColumn1) & "[敬1]"
        If (HeaderState.SirColumn2 > 0) Then qAry(HeaderState.SirColumn2) = qAry(HeaderState.SirColumn2) & "[敬2]"
        If (HeaderState.SirColumn3 > 0) Then qAry(HeaderState.SirColumn3) = qAry(HeaderState.SirColumn3) & "[敬3]"
        If (HeaderState.CityColumn > 0) Then qAry(HeaderState.CityColumn) = qAry(HeaderState.CityColumn) & "[電]"
        If (HeaderState.MailColumn > 0) Then qAry(HeaderState.MailColumn) = qAry(HeaderState.MailColumn) & "[メ]"
        If (HeaderState.MailColumnExtra > 0) Then qAry(HeaderState.MailColumnExtra) = qAry(HeaderState.MailColumnExtra) & "[メ2]"
        If (HeaderState.nHedUrl > 0) Then qAry(HeaderState.nHedUrl) = qAry(HeaderState.nHedUrl) & "[Ｕ]"
        ' The age and year roles are offset by 36, which places them in the second row. For
        ' example, nHedAge = 5 writes into qAry(41), which is shown at row index 9, column index
        ' 4.
        If (HeaderState.nHedAge > 0) Then qAry(36 + HeaderState.nHedAge) = qAry(36 + HeaderState.nHedAge) & "[歳]"
        If (HeaderState.nHedYearS > 0) Then qAry(36 + HeaderState.nHedYearS) = qAry(36 + HeaderState.nHedYearS) & "[年]"

        ' Writes every one of the 72 cells, including empty strings. Tags left from an earlier
        ' call are therefore cleared when their role moves or is unset.
        oXta = DialogLauncher.EntryWindow.XtaAab1
        For nCol = 1 To 72
            Select Case nCol
                Case 1 To 36
                    nRow = 3
                    ' Cells 1 to 36 go to zero-based row 2 with column nCol - 1. Cells 37 to 72 go
                    ' to zero-based row 9 with column nCol - 37.
                    oXta.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nRow - 1, nCol - 1)
                    oXta.CellText = qAry(nCol)
                Case Else
                    nRow = 10
                    oXta.CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nRow - 1, nCol - 36 - 1)
                    oXta.CellText = qAry(nCol)
            End Select
        Next
        oXta = Nothing

    End Sub

    ''' <summary>
    ''' ヘルプ表示
    ''' </summary>
    Public Sub ShowHelpTopic(oFrm As System.Windows.Forms.Form, qKnd As String)
        ' Maps a screen code to a page in kob5.chm. pwg1 and pwg2 share a page, and fst4 and fst5
        ' use pages whose names differ from their codes.
        Dim qTop As String = ""

        Select Case qKnd
            Case "aab1" : qTop = "kob5aab.html"
            Case "aah1" : qTop = "kob5aah.html"
            Case "aas1" : qTop = "kob5aas.html"
            Case "bcd1" : qTop = "kob5bcd.html"
            Case "bcf1" : qTop = "kob5bcf.html"
            Case "chg1" : qTop = "kob5chg.html"
            Case "dio1" : qTop = "kob5dio.html"
            Case "flx1" : qTop = "kob5flx.html"
            Case "fnd1" : qTop = "kob5fnd.html"
            Case "fst2" : qTop = "kob5fst.html"
            Case "fst4" : qTop = "kob5dki.html"
            Case "fst5" : qTop = "kob5dko.html"
            Case "grj1" : qTop = "kob5grj.html"
            Case "hdm1" : qTop = "kob5hdm.html"
            Case "hed1" : qTop = "kob5hed.html"
            Case "img1" : qTop = "kob5img.html"
            Case "ini1" : qTop = "kob5ini.html"
            Case "ioh1" : qTop = "kob5ioh.html"
            Case "ipf1" : qTop = "kob5ipf.html"
            Case "mas1" : qTop = "kob5mas.html"
            Case "mlx1" : qTop = "kob5mlx.html"
            Case "myn1" : qTop = "kob5myn.html"
            Case "pdf1" : qTop = "kob5pdf.html"
            Case "pra1" : qTop = "kob5pra.html"
            Case "prs1" : qTop = "kob5prs.html"
            Case "prv1" : qTop = "kob5prv.html"
            Case "pwd1" : qTop = "kob5pwd.html"
            Case "pwg1", "pwg2" : qTop = "kob5pwg.html"
            Case "scc1" : qTop = "kob5scc.html"
            Case "scf1" : qTop = "kob5scf.html"
            Case "sch1" : qTop = "kob5sch.html"
            Case "sci1" : qTop = "kob5sci.html"
            Case "skd1" : qTop = "kob5skd.html"
            Case "srt1" : qTop = "kob5srt.html"
            Case "xpd1" : qTop = "kob5xpd.html"
            ' An unknown code returns without opening any help.
            Case Else : Exit Sub
        End Select

        System.Windows.Forms.Help.ShowHelp(oFrm, "kob5.chm", Windows.Forms.HelpNavigator.Topic, qTop)

    End Sub

    ''' <summary>
    ''' 画像等の不要ファイルを整理
    ''' </summary>
    Public Sub CleanupImages()
        ' Keeps image-folder files whose first 16 characters match a code collected from the
        ' groups and deletes all others. bDel records whether the folder listing succeeded, and
        ' only that decides which closing message is shown.
        Dim bExi As Boolean = False
        Dim bDel As Boolean = False
        Dim bWrk As Boolean
        Dim nCnt As Integer = 0
        Dim nIdx As Integer = 0
        Dim nGrp As Integer = 0
        Dim nIdxX As Integer = 0
        Dim nCntX As Integer = 0
        Dim nCntD As Integer = 0
        Dim nIdsS As Integer = 0
        Dim qBse As String = ""
        Dim qFil As String = ""
        Dim qImgA(0) As String
        Dim qIdzA(0) As String

        '確認メッセージ
        AppUtilities.q0Msg = "色々な原因で、データに実存しない画像等が蓄積されている可能性があります。" & vbCrLf _
                    & "それを削除して、整理します。" & vbCrLf _
                    & vbCrLf _
                    & "よろしいですか？"
        AppUtilities.q0Ttl = "■ 画像等整理 ■"
        ' Continues only when the two-button prompt returns 1. Any other result leaves every file
        ' untouched.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then
            Exit Sub
        End If
        aZzc_Msg(True, "画像等を整理中です・・・")

        '有効なIDZファイルがあるかどうか調査
        For nGrp = 1 To o1Max.MaxGroups
            ' Each group that answers true adds its nIdsS codes, read from LinkStringArray, onto
            ' the end of qIdzA. The codes are stored from index 1, and nIdxX holds the running
            ' total.
            If DataLoader.RunDataOperation("idz", nGrp, nIdsS) = True Then
                nIdxX = nIdxX + nIdsS
                ' ReDim Preserve keeps the codes from earlier groups while the array grows to the
                ' new total plus one.
                ReDim Preserve qIdzA(nIdxX + 1)
                For nIdx = 1 To nIdsS
                    nCntX = nCntX + 1
                    qIdzA(nCntX) = AppUtilities.LinkStringArray(nIdx)
                Next
            End If
        Next

        '画像フォルダー内のファイル名をすべて取得
        bDel = AppUtilities.b_Dir3(AppData.q1FolImg & "*.*", nCnt, qImgA, 0, "")
        If bDel = True Then
            For nIdx = 1 To nCnt
                ' Files whose name cannot be split are skipped and never deleted.
                If AppUtilities.b_FilDiv(qImgA(nIdx), "", qBse, "", "", 0, "") = True Then
                    'ファイル名左端16ﾊﾞｲﾄを取得
                    qFil = AppUtilities.q_StrLft(qBse, 16, 0)
                    ' Assumes the file is unreferenced until a matching code is found. If no group
                    ' yielded any codes, the inner loop does not run and every file whose name
                    ' splits is deleted.
                    bExi = True

                    '対象画像添付コードの存在チェック⇒なければ削除
                    For nCntX = 1 To nIdxX
                        If qFil = qIdzA(nCntX) Then
                            bExi = False
                            Exit For
                        End If
                    Next
                    If bExi = True Then
                        ' Only deletions that succeed are counted, so nCntD can be lower than the
                        ' number of unmatched files.
                        If AppUtilities.b_FilDel(qImgA(nIdx), 0, "") = True Then
                            nCntD = nCntD + 1
                        End If
                    End If
                End If
            Next
        End If
        Call aZzc_Msg(False, "しばらくお待ちください…")

        '終了メッセージ
        bWrk = bDel
        ' The success message is chosen whenever the listing worked, even if some deletions
        ' failed.
        If bWrk = True Then
            AppUtilities.q0Msg = "画像等整理が完了しました。" & vbCrLf _
                        & vbCrLf _
                        & "整理数： " & nCntD.ToString
            AppUtilities.q0Ttl = "■ 画像等整理 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        Else
            AppUtilities.q0Msg = "画像等整理過程で、エラーがありました。" & vbCrLf _
                        & vbCrLf _
                        & "時間をおいて、また再実行してください。"
            AppUtilities.q0Ttl = "■ 画像等整理 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If

    End Sub

    ''' <summary>
    ''' 領域転送　初期化
    ''' </summary>
    Public Sub ResetDialogState()
        DialogState.Entered = False
        DialogState.Kind = 0
        ' Both row bounds go back to 1, the first data row.
        DialogState.nRowStt = 1
        DialogState.nRowEnd = 1
    End Sub

    Public Sub ResetPrintState()
        PrintPreviewHelper.Settings.IsStandalone = False
        PrintPreviewHelper.Settings.UseScannedData = False
        PrintPreviewHelper.Settings.FlowKind = 0
        PrintPreviewHelper.Settings.nKndOut = 0
        PrintPreviewHelper.Settings.StartRow = 0
        ' 99999 serves as an open end for the row range, and one copy is the default.
        PrintPreviewHelper.Settings.nEnd = 99999
        PrintPreviewHelper.Settings.CopySheets = 1
        PrintPreviewHelper.Settings.nPos = 1
        PrintPreviewHelper.Settings.ClipboardText = ""

    End Sub

    ''' <summary>
    ''' 検索条件クリア
    ''' </summary>
    ''' <param name="bAll">真⇒全条件をクリア</param>
    Public Sub ResetSearchState(ByVal bAll As Boolean)

        ' Only a full reset clears the AND/OR mode, the clip fields and the SQL text. The fields
        ' below are cleared on every call.
        If bAll = True Then
            SearchState.FollowMode = 0
            SearchState.bAnd = True       'ＡＮＤ⇒真　ＯＲ⇒偽
            SearchState.ClipHeader = ""
            SearchState.ClipCondition = ""
            SearchState.ClipHiddenHeader = ""
            SearchState.qClpHidVal1 = ""
            SearchState.qClpHidVal2 = ""
            SearchState.qClpHidVal3 = ""
            SearchState.Sql = ""
        End If

        SearchState.bSciSet = False
        SearchState.ScienceCondition = ""
        SearchState.ScienceHeader = 0
        SearchState.qSciVal1 = ""
        SearchState.qSciVal2 = ""
        SearchState.nSciVal3 = 0

    End Sub

    ''' <summary>
    ''' 選択転送　初期化
    ''' </summary>
    Public Sub ResetSelectionState()
        SelectionState.Entered = False
        SelectionState.Kind = ""
        SelectionState.Selected = 0
        SelectionState.SelectedText = ""
        SelectionState.bAll = False
        SelectionState.SelectionCount = 0
        SelectionState.ClipText = ""
    End Sub

    ''' <summary>
    ''' 一発検索
    ''' </summary>
    ''' <param name="bDia">呼び出しモード</param>
    Public Sub QuickFind(ByVal bDia As Boolean)
        ' Searches one grid column for InputFormState.Term1 row by row. It starts just below the
        ' active row and wraps to row 1 after the last row.
        Dim bFnd As Boolean = False
        Dim nCol As Integer = 0
        Dim nRow As Integer = 0
        Dim nCnt As Integer = 0
        Dim nRowS As Integer = 0

        Dim oAas1 As DepositSelectionForm

        InputFormState.Entered = False
        ' An empty search term forces the input dialog even when the caller passed False.
        If InputFormState.Term1 = "" Then bDia = True
        If bDia = True Then
            DialogLauncher.RunCommand("ipf1", "")
            ' The "ipf1" dialog must set Entered to True when the user confirms. Since Entered was
            ' reset above, a cancelled dialog ends the search here.
            If InputFormState.Entered = False Then
                Exit Sub
            End If
        End If

        oAas1 = DialogLauncher.ListWindow
        With oAas1.GridSheet
            nCnt = .MaxRows
            ' ActivePosition.Row is zero-based, so adding 1 gives the 1-based row that the
            ' AppData.q1AasA data is indexed by.
            nRowS = .ActivePosition.Row + 1
        End With

        ' Data columns sit 2 places after the header index, the same offset that
        ' BuildMailRecipients uses.
        nCol = DataLoader.LocalSettings.IpfHedIndex + 2
        nRow = nRowS

Loop1:
        ' The row is advanced before it is tested, so the current row is checked last. For
        ' example, with 10 rows and the cursor on row 5, the order is rows 6 to 10 and then 1 to
        ' 5.
        nRow = nRow + 1
        If nRow > nCnt Then
            nRow = 1
        End If

        If AppUtilities.n_Instr(AppData.q1AasA(nCol, nRow), InputFormState.Term1, DataLoader.LocalSettings.IpfFuzzy, 1) > 0 Then

            With oAas1
                SheetHelper.MoveActive(.GridSheet, nCol, nRow)
            End With

            bFnd = True
            oAas1.GridSheet.Focus()
            GoTo Proc_E
        End If

        ' Stops once the starting row has been tested, so each row is checked at most once.
        If nRow <> nRowS Then
            GoTo Loop1
        End If

Proc_E:
        oAas1 = Nothing

        ' After a match, the list view is also switched in when IpfAabEnabled is set.
        If bFnd = True And DataLoader.LocalSettings.IpfAabEnabled = True Then
            '一覧
            DialogLauncher.MainWindow.ResolveCategory("aab")
        End If
        ' On a miss the user is told. If Features.ImportFind is on, the search restarts with the
        ' dialog forced open, and a cancel there ends the chain.
        If bFnd = False Then
            '確認メッセージ
            AppUtilities.q0Msg = "検索文字が見つかりません。"
            AppUtilities.q0Ttl = "■ 一発検索不合致 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)

            '条件文字入力開始
            If Features.ImportFind = True Then QuickFind(True)
        End If
    End Sub

    Public Sub BuildMailRecipients()
        Dim nMal As Integer = 0
        Dim nNme1 As Integer = 0
        Dim nNme2 As Integer = 0
        Dim nNme3 As Integer = 0
        Dim nMax As Integer = 0
        Dim nCnt As Integer = 0
        Dim nRow As Integer = 0
        Dim qMal As String = ""

        ' Sheet columns are the header index plus 2. Name columns stay at 0 when their role is
        ' unset and are then skipped.
        nMal = HeaderState.MailColumn + 2
        If HeaderState.SirColumn1 <> 0 Then nNme1 = HeaderState.SirColumn1 + 2
        If HeaderState.SirColumn2 <> 0 Then nNme2 = HeaderState.SirColumn2 + 2
        If HeaderState.SirColumn3 <> 0 Then nNme3 = HeaderState.SirColumn3 + 2

        ' Without a mail column nothing is built, and the mail screen is not opened.
        If HeaderState.MailColumn = 0 Then
            '確認メッセージ
            AppUtilities.q0Msg = "メール項目が設定されていません。" & vbCrLf _
                        & vbCrLf _
                        & "（まず「項目設定」で、メール項目を設定してください）"
            AppUtilities.q0Ttl = "■ メール項目未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        nMax = DialogLauncher.ListWindow.GridSheet.MaxRows

        ' Replaces any earlier recipient list. Entries are packed from index 1, so rows without an
        ' address leave no gaps.
        ReDim MailItems(nMax + 1)

        For nRow = 1 To nMax
            qMal = AppData.q1AasA(nMal, nRow)
            ' Any value containing "@" counts as an address. No other check is made.
            If InStr(qMal, "@") > 0 Then
                nCnt = nCnt + 1
                With MailItems(nCnt)
                    .MailAddress = qMal
                    If nNme1 <> 0 Then .Name1 = AppData.q1AasA(nNme1, nRow)
                    If nNme2 <> 0 Then .Name2 = AppData.q1AasA(nNme2, nRow)
                    If nNme3 <> 0 Then .Name3 = AppData.q1AasA(nNme3, nRow)
                End With
            End If
        Next
        ' The recipient count goes into LinkCount, so the mail screen can know how many MailItems
        ' entries are filled.
        AppUtilities.LinkCount = nCnt

        If nCnt = 0 Then
            '確認メッセージ
            AppUtilities.q0Msg = "配信するメールアドレスがありません。" & vbCrLf _
                        & vbCrLf _
                        & "（メール項目のメールアドレスをご確認ください）"
            AppUtilities.q0Ttl = "■ 配信メール数ゼロ ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        'メール送信画面
        DialogLauncher.RunCommand("mlx1", "")

    End Sub

End Module
