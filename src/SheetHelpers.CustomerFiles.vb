' Customer-file actions for the list and entry sheets: zip/address lookup, a group-capacity check,
' the save prompt, background colour selection, a date-range check, and adding, copying, moving
' and deleting customer rows. The routines share module-level state: b1Chg marks unsaved edits,
' q0Msg/q0Ttl carry message-box text, SelectionState passes input to and results from the picker
' started by DialogLauncher.RunCommand("sel1"), and LinkCount/LinkIntArray receive multi-row
' selections from "flx1". Copy, move and delete run in one order: take the one-based row and its
' key, check capacity through bZzc_AasRowPls, confirm, show the wait message, call
' DataLoader.RunFileOperation, then refresh. The add, copy, move and delete functions return True
' both on success and when the user cancels, and False when a helper call fails.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.InputMan
Imports System.Windows.Forms

Partial Module SheetHelpers

    '*************************************************
    '*   顧客状態ファイルトランザクション情報定義
    '*************************************************

    ''' <summary>
    ''' nKnd 2 finds the zip code from the address; every other value finds the address from the zip
    ''' code. Row 2 of the EntryWindow sheet is read and written.
    ''' </summary>
    Public Sub aZzc_ZipAdr(ByVal nKnd As Integer)
        '
        '機能： 郵便番号辞書検索、住所置換
        '
        '備考：
        '
        Dim bFil As Boolean                 '存在・不存在フラグ
        ' nKnd selects the direction. nSrcCol is the column the search key is read from and
        ' nZipCol is the column the result is written to; the header strings only feed the
        ' messages.
        Dim nFndRow As Integer              '該当行数
        Dim nErrNo As Integer               'エラー番号
        Dim nSrcCol As Integer              'サーチ項目列
        Dim nZipCol As Integer              'チェンジ項目列
        Dim nFilNo As Integer               '参照辞書ファイル№
        Dim qSrcHed As String = ""          '変換前項目名
        Dim qZipHed As String = ""          '変換後項目名
        Dim qErrMsg As String = ""          'エラー内容
        Dim qFilPth As String = ""          '参照辞書ファイルパス
        Dim qBasPth As String = ""          '参照辞書基本パス
        Dim qSrcCch As String = ""          '検索文字列

        Select Case nKnd
            Case 2  '住所-->郵便番号検索
                nSrcCol = HeaderState.AddressColumn                 'サーチ項目列
                nZipCol = HeaderState.nHedZip                       'ZIP項目列
                qSrcHed = "住所"                                    '変換前項目名
                qZipHed = "郵便番号"                                '変換後項目名
            Case Else   '郵便番号-->住所検索
                nSrcCol = HeaderState.nHedZip                       'サーチ項目列
                nZipCol = HeaderState.AddressColumn                 'ADR項目列
                qSrcHed = "郵便番号"                                '変換前項目名
                qZipHed = "住所"                                    '変換後項目名
        End Select

        ' The dictionary is searched by number from 99 down to 31, so the highest-numbered
        ' "zip<n>.mde" file that exists wins. For example, if zip45.mde and zip40.mde both exist,
        ' zip45.mde is used. Exit For leaves qFilPth pointing at that file for the lookup below.
        qBasPth = q_AppPth(True) & "zip"                            '参照辞書基本パス

        '参照辞書パス・正式ファイル検索
        For nFilNo = 99 To 31 Step -1
            qFilPth = qBasPth & nFilNo.ToString & ".mde"            '参照辞書ファイルパス
            If b_Dir1(qFilPth, bFil, 0, "") Then
                If bFil = True Then Exit For
            End If
        Next nFilNo

        'ファイルなし
        If bFil = False Then
            ' Reached when no numbered dictionary file was reported as existing. The feature is
            ' then unavailable and nothing on the sheet changes.
            q0Msg = "郵便番号辞書ファイルがないか、エラーのため、同機能を利用できません。"
            q0Ttl = "■ 郵便番号住所変換機能 ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            Exit Sub
        End If

        '検索キー取得
        qSrcCch = SheetHelper.qXta_Get(DialogLauncher.EntryWindow.XtaAab1, 2, nSrcCol, 1, False)
        qSrcCch = Trim(qSrcCch)


        'キー存在しない
        If qSrcCch = "" Then
            q0Msg = qSrcHed & "がありません。"
            q0Ttl = "■ 郵便番号住所変換機能 ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
            ' On an empty key, the active cell is moved to the search column before leaving, so
            ' the user can type the missing value there.
            SheetHelper.MoveActive(DialogLauncher.EntryWindow.XtaAab1, 1, nSrcCol)
            Exit Sub
        End If

        '問い合せ
        q0Msg = qSrcHed & "（" & qSrcCch & "）より" & qZipHed & "を変換します。" & vbCrLf & vbCrLf & "よろしいですか？"
        q0Ttl = "■ 郵便番号住所変換機能 ■"
        ' Anything other than OK stops the lookup before the dictionary is opened.
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then Exit Sub

        'DB検索
        While MdbHelper.bMdb_ZipAdr(nKnd _
        , DataLoader.LocalSettings.bChkZipPrf _
        , DataLoader.LocalSettings.bChkZipWid _
        , qFilPth _
        , qSrcCch _
        , "：" _
        , nFndRow _
        , LinkStringArray _
        , nErrNo _
        , qErrMsg) = False
            ' The lookup is retried for as long as it fails and the retry dialog returns True.
            ' Declining leaves without touching the sheet. On success, nFndRow holds the hit count
            ' and LinkStringArray holds the hits from index 1.
            If My.Forms.RetryDialog.b_ErrRetry(nErrNo, "ファイルエラー", qErrMsg) = False Then Exit Sub
        End While

        'DB検索結果による分岐
        Select Case nFndRow
            'なし
            Case 0
                ' No hit: only a message is shown. The Exit Sub skips L_Exit, so the active cell,
                ' the focus and b1Chg are left as they were.
                q0Msg = qSrcHed & "に合う" & qZipHed & "が見つかりませんでした。"
                q0Ttl = "■ 郵便番号住所変換機能 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)
                Exit Sub
            Case 1
                '１行のみ：置換-->抜け
                Select Case nKnd
                    ' When the target is the zip column, q_StrLft limits the written text to 8
                    ' characters of the hit. The address direction writes the whole hit line.
                    Case 2
                        SheetHelper.aXta_SetTxt(DialogLauncher.EntryWindow.XtaAab1, 2, nZipCol, q_StrLft(LinkStringArray(1), 8, 0), 1)
                    Case Else
                        SheetHelper.aXta_SetTxt(DialogLauncher.EntryWindow.XtaAab1, 2, nZipCol, LinkStringArray(1), 1)
                End Select
            Case Else
                '複数行：選択-->置換-->抜け
                Call ResetSelectionState()
                ' Several hits: the picker is reset, then given kind "zip", the hit count, and all
                ' hits joined with CRLF, one per line in result order.
                SelectionState.Kind = "zip"
                SelectionState.SelectionCount = nFndRow

                For nFilNo = 1 To nFndRow
                    SelectionState.ClipText = SelectionState.ClipText & LinkStringArray(nFilNo) & vbCrLf 'ヒットリスト
                Next nFilNo

                Call DialogLauncher.RunCommand("sel1", "")

                ' If the picker closes without an entry, nothing is written and b1Chg stays
                ' unchanged.
                If SelectionState.Entered = False Then
                    Exit Sub
                End If

                Select Case nKnd
                    Case 2
                        ' The chosen line gets the same treatment as a single hit: it is cut by
                        ' q_StrLft to 8 characters for the zip column and written whole for the
                        ' address column.
                        SheetHelper.aXta_SetTxt(DialogLauncher.EntryWindow.XtaAab1, 2, nZipCol, q_StrLft(SelectionState.SelectedText, 8, 0), 1)
                    Case Else
                        SheetHelper.aXta_SetTxt(DialogLauncher.EntryWindow.XtaAab1, 2, nZipCol, SelectionState.SelectedText, 1)
                End Select

        End Select

L_Exit:

        ' Reached only after a value was written. The cursor and focus go back to the result
        ' column, and b1Chg is raised so that ConfirmSaveChanges will later ask to save.
        SheetHelper.MoveActive(DialogLauncher.EntryWindow.XtaAab1, 2, nZipCol) 'Rowはダミー
        DialogLauncher.EntryWindow.XtaAab1.Focus()
        b1Chg = True

    End Sub

    ''' <summary>
    ''' Reports through bRetOk whether adding nPls rows to group nGrp stays within o1Max.nAasRowS.
    ''' The return value only says whether the row count could be obtained. For example, with a
    ''' limit of 100, 99 rows plus 1 gives 100 and passes, while 100 rows plus 1 gives 101 and
    ''' fails.
    ''' </summary>
    Public Function bZzc_AasRowPls(ByVal nGrp As Integer, ByVal nPls As Integer, ByRef bRetOk As Boolean) As Boolean
        '機能： 行数足し算＞＞最大行数超えるかどうか
        '引数： byval nGrp：指定グループno
        '引数： byval nPls：追加する行数
        '戻値： byref bRetOk：最大行数以内ならTrue
        '備考： 足して最大行数をこえる→bRetOk=False

        bZzc_AasRowPls = False

        '可変ローカル変数定義
        Dim nAasRow As Integer        '行数

        Select Case nGrp

            '今のグループ
            Case o1App.nGrpNow
                ' For the group on screen, the grid's current row count is used directly, with no
                ' file load.
                nAasRow = DialogLauncher.ListWindow.GridSheet.MaxRows

                '別のグループ
            Case Else
                '顧客ファイルロード
                If DataLoader.RunDataOperation("aas", nGrp, nAasRow) = False Then Exit Function
        End Select

        '最大行数超える？
        If nAasRow + nPls > o1Max.nAasRowS Then
            ' The test is strictly greater-than, so reaching the limit exactly is still allowed.
            bRetOk = False
        Else
            bRetOk = True
        End If

        '終了処理
        bZzc_AasRowPls = True
L_Exit:

    End Function
    ''' <summary>
    ''' Asks whether to save pending edits and returns False when the user cancels or the save
    ''' fails. Callers such as bZzc_FilNew treat False as "stop". bRetNo is set to True only when
    ''' the user chose not to save.
    ''' </summary>
    Public Function ConfirmSaveChanges(Optional ByRef bRetNo As Boolean = False) As Boolean
        '機能： 変更したら保存しますか？
        '引数： bRetNo
        '戻値：
        '備考：

        '固定ローカル変数定義
        ConfirmSaveChanges = False

        ' Focus is moved to the left expander before the prompt, away from the sheet being edited.
        DialogLauncher.MainWindow.LeftExpander.Focus()

        '変更あり
        If b1Chg = True Then

            q0Msg = "現在編集した顧客のデータが保存されていません。" & vbCrLf & vbCrLf & "保存しますか？"
            q0Ttl = "■ 保存 ■"

            ' The -2 style gives three outcomes: 1 saves through SaveAaxFile, 2 discards, and any
            ' other result cancels. Only outcomes 1 and 2 go on to clear b1Chg.
            Select Case n_MsgBox(-2, q0Msg, q0Ttl, 30, True)
                Case 1
                    ' A failed save exits with False and leaves b1Chg set, so the edits still
                    ' count as unsaved.
                    If SaveAaxFile() = False Then GoTo L_Exit
                Case 2
                    bRetNo = True
                Case Else
                    GoTo L_Exit
            End Select
        End If

        ' Cleared when there were no changes, after a successful save, and when the user declines
        ' to save.
        b1Chg = False

        '終了処理
        ConfirmSaveChanges = True
L_Exit:

    End Function

    ''' <summary>
    ''' Maps the console combo index to one of five stored background colours. Indexes 2 to 6 select
    ''' o1ClrBak1 to o1ClrBak5, and every other index yields Nothing. The return value tells the
    ''' caller whether a colour was chosen.
    ''' </summary>
    Public Function GetBackColor(ByRef oRetClr As System.Drawing.Color) As Boolean
        '機能： 色指定取得
        '引数：
        '戻値： byref oRetClr 色指定
        '戻値：
        '備考：
        GetBackColor = False

        Select Case DataLoader.LocalSettings.ConsoleBackupComboIndex
            Case 2
                oRetClr = o1ClrBak1
            Case 3
                oRetClr = o1ClrBak2
            Case 4
                oRetClr = o1ClrBak3
            Case 5
                oRetClr = o1ClrBak4
            Case 6
                oRetClr = o1ClrBak5
            Case Else
                oRetClr = Nothing
        End Select

        '終了処理
        GetBackColor = oRetClr <> Nothing
L_Exit:

    End Function

    ''' <summary>
    ''' Returns True only when o1App.nDkoUse falls in the inclusive range from today's n_Dte("now")
    ''' value up to pcDtaMax. A value earlier than today or above the constant returns False.
    ''' </summary>
    Public Function IsLicenseValid() As Boolean
        '機能：動向分析期間内かしらべる。
        '引数：
        '戻値： 動向分析期間内ならTrue
        '戻値：
        '備考： 動向分析期間内ならtrueセット

        Dim nDatNow As Integer      '現在年月日
        Const pcDtaMax As Integer = 20991231      '年月日最大

        '固定ローカル変数定義
        IsLicenseValid = False
        nDatNow = 0

        nDatNow = n_Dte("now")       '現在の日付を取得

        '現在年月日≦動向分析使用期日≦年月日最大
        Select Case o1App.nDkoUse
            ' A Case range with To tests lower <= value <= upper. If today's value were greater
            ' than pcDtaMax, the range would be empty and the result False.
            Case nDatNow To pcDtaMax
                IsLicenseValid = True
        End Select
    End Function

    ''' <summary>
    ''' Copies the active row of the list grid, either within the current group or into a group
    ''' picked by the user. It refuses the copy when the destination would go over the per-group row
    ''' limit. The return value is True on success and on every user-side stop, and False only when
    ''' a helper call fails.
    ''' </summary>
    Public Function CopyCustomerFile() As Boolean
        '機能： 顧客ファイルコピー
        '
        '
        '引数： グローバル変数・選択している行
        '
        '戻値： True/False
        '
        '備考：
        '   ＊「現在の顧客ファイル」をコピー時に、最大行数をこえるとチェックした時、
        '      他のグループを選択することにより最大行数のしばりをのがれようとすると、
        '      再度、「現在の顧客ファイル」をコピーか、「他のグループ」にコピーするか
        '      メッセージに対してユーザー選択を行いますので、その返答でどちらかの
        '      コピー先グループへファイルコピーは抜けます。
        '
        '
        '○授受項目：なし
        '

        '固定ローカル変数定義
        CopyCustomerFile = False
        Dim bGrpMax As Boolean      '顧客ファイル最大行以内フラグ
        Dim nAasOriGrpNow As Integer '顧客ファイル現在行のグループno
        Dim nAasCopyGrp As Integer  '顧客ファイルコピー先グループ
        Dim qOriMsg As String = ""    '顧客コピー先グループ顧客クラス差 メッセージ情報格(顧客コピー元)
        Dim qCopyMsg As String = ""   '顧客コピー先グループ顧客クラス差 メッセージ情報格(顧客コピー先)

        '可変ローカル変数定義
        Dim nAasOriRow__(2) As Integer   '顧客ファイルコピー元行
        ' Index 1 of each array is used and a count of 1 is passed to RunFileOperation. The active
        ' grid row is zero-based, so +1 turns it into the one-based row number that is shown in
        ' the messages and passed on.
        Dim qAasOri__(2) As String  '顧客ファイルコピー元キー情報格納用
        nAasOriRow__(1) = DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1 '順番号整合

        qAasOri__(1) = GetCurrentId()      'コピー元商品コード

        '「現在の顧客ファイル」の最大行数(bveta.650)　越えたらコピー不可
        If o1Max.MaxGroups = 1 Then

            'グループ１つ
            If bZzc_AasRowPls(o1App.nGrpNow, 1, bGrpMax) = False Then GoTo L_Exit
            ' With a single group, the capacity of the current group is checked before any
            ' confirmation, so an over-limit copy never gets to the confirm step.
            If bGrpMax = False Then
                'メッセージのval
                q0Msg = "顧客ファイルをコピーすると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルをコピーできません。"
                q0Ttl = "■ 最大１グループ保存数オーバー ■"

                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                CopyCustomerFile = True
                GoTo L_Exit
            End If

            q0Msg = "現在の顧客ファイル（" & nAasOriRow__(1).ToString & "行目）をコピーします。" & vbCrLf & vbCrLf & "顧客ファイルをコピーしてよろしいですか？"
            q0Ttl = "■ 顧客ファイルコピー ■"

            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                CopyCustomerFile = True
                GoTo L_Exit
            End If

            '現在のグループをコピー先セット
            nAasCopyGrp = o1App.nGrpNow

        Else

            'グループ選択
            Call ResetSelectionState()
            ' The group picker starts with the current group preselected. Its choice comes back in
            ' SelectionState.Selected, and Entered is False if it was closed without a choice.
            SelectionState.Kind = "grp"
            SelectionState.Selected = o1App.nGrpNow
            Call DialogLauncher.RunCommand("sel1", "")

            If SelectionState.Entered = False Then
                CopyCustomerFile = True
                GoTo L_Exit
            End If

            'コピー先グループセット
            nAasCopyGrp = SelectionState.Selected


            '2006.04.07 Copyクラスとcopy先クラスとの違い比較 start
            'グループ内容　グループ名セット　メッセージセット

            'グループファイルロード（グループ判定）
            If bZzc_AasRowPls(nAasCopyGrp, 1, bGrpMax) = False Then GoTo L_Exit


            ' The wording differs for the same group and another group. For another group,
            ' qCopyMsg prefixes the capacity message with that group's name.
            Select Case nAasCopyGrp
                'おなじグループ
                Case o1App.nGrpNow
                    '顧客コピー元はグループ名
                    qOriMsg = "同一グループ"
                    qCopyMsg = "" '顧客コピー先グループ名
                Case Else
                    '顧客コピー元はグループ名セット
                    qOriMsg = "「" & Groups(nAasCopyGrp).GroupName & "」" & "グループ"
                    qCopyMsg = qOriMsg & "に" '顧客コピー先グループ名
            End Select

            ' bGrpMax comes from the capacity check on the chosen destination group, with one row
            ' being added.
            If bGrpMax = False Then
                'メッセージのval
                q0Msg = qCopyMsg & "顧客ファイルをコピーすると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルをコピーできません。"
                q0Ttl = "■ 最大１グループ保存数オーバー ■"

                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                CopyCustomerFile = True
                GoTo L_Exit
            End If

            'コピースル場所（クラス）がコピー列も違う場合の選択
            '「元のクラス」と「先のクラス」それぞれの項目（貴金属/飲食/旅館/メンバース）であれば警告
            'メッセージセット

            '２つのフォルダのクラスが違う場合
            If Groups(o1App.nGrpNow).ClassNumber <> Groups(nAasCopyGrp).ClassNumber Then

                ' Groups with different ClassNumber values get an extra warning naming both
                ' classes through q1ClaA. The copy still goes ahead if the user answers OK.
                q0Msg = "現在の顧客ファイル（" & nAasOriRow__(1).ToString & "行目）を、" & qOriMsg & "にコピーしてよろしいですか？" & _
                vbCrLf & vbCrLf & "◆注意： 現在と違うクラスへのコピーとなります◆" & _
                vbCrLf & "　　　　　　○現在のクラス： " & q1ClaA(Groups(o1App.nGrpNow).ClassNumber) & _
                vbCrLf & "　　　　　　●コピー先クラス： " & q1ClaA(Groups(nAasCopyGrp).ClassNumber)
                q0Ttl = "■ 顧客ファイルコピー ■"

                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                    CopyCustomerFile = True
                    GoTo L_Exit
                End If
            Else

                q0Msg = "現在の顧客ファイル（" & nAasOriRow__(1).ToString & "行目）を、" & qOriMsg & "にコピーします。" & vbCrLf & vbCrLf & "顧客ファイルをコピーしてよろしいですか？"
                q0Ttl = "■ 顧客ファイルコピー ■"

                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                    CopyCustomerFile = True
                    GoTo L_Exit
                End If
            End If


            '2006.04.07 Copyクラスとcopy先クラスとの違い比較  end

        End If

        ' The wait message is cleared at L_Exit on every path, including early exits that never
        ' showed it.
        Call aZzc_Msg(True, "しばらくお待ちください…")

        ' The file operation is given source and destination groups, a count of 1, and the row and
        ' key arrays filled above. A failure exits with False.
        If DataLoader.RunFileOperation("cpy", o1App.nGrpNow, nAasCopyGrp, 1, nAasOriRow__, qAasOri__) = False Then
            GoTo L_Exit
        End If

        '顧客ファイル再表示：選択
        If Groups(o1App.nGrpNow).ClassNumber = Groups(nAasCopyGrp).ClassNumber Then
            ' The screen is refreshed with ApplyScreenColors(0) only when both groups have the
            ' same class. A copy into a different class does no refresh here.
            ApplyScreenColors(0)
        End If

        'フラグON
        CopyCustomerFile = True
L_Exit:

        Call aZzc_Msg(False, "しばらくお待ちください…")

    End Function
    ''' <summary>
    ''' Deletes the active customer row of the current group. bCnfDel chooses whether the user is
    ''' asked first. The L_Exit block runs on every path, so the grid is always shown again and the
    ''' cursor is clamped, even after a cancel.
    ''' </summary>
    Public Function bZzc_FilDel(ByVal bCnfDel As Boolean) As Boolean
        '機能： 顧客ファイル削除
        '引数： 削除確認有→スケジュール変更
        '戻値：
        '備考：

        '固定ローカル変数定義
        bZzc_FilDel = False

        '可変ローカル変数定義
        Dim nAasDelGrp() As Integer     '顧客ファイル削除行
        Dim qAasDelKey() As String      'キー
        Dim nFocusRow As Integer        '順番号保持

        ReDim nAasDelGrp(2)
        ReDim qAasDelKey(2)

        '削除アクティブ顧客キー
        '下から削除と上からの削除方法が異なる為(アクティブの見た目は同じにする。
        nAasDelGrp(1) = DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1

        ' The key is read from the one-based row number before anything is deleted, because the
        ' row positions change afterwards.
        qAasDelKey(1) = SheetHelper.GetRowId(DialogLauncher.ListWindow.GridSheet, nAasDelGrp(1))

        ' The row number is kept so the cursor can return to the same position after the delete.
        nFocusRow = DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1  '順番号保持

        If bCnfDel = True Then
            q0Msg = "現在の顧客ファイル（" & nAasDelGrp(1).ToString & "行目）を削除します。" & vbCrLf & vbCrLf & "顧客ファイルを削除してよろしいですか？"
            q0Ttl = "■ 顧客ファイル削除 ■"

            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                bZzc_FilDel = True
                GoTo L_Exit
            End If
        End If
L_Fnc:
        Call aZzc_Msg(True, "しばらくお待ちください…")

        ' The grid is hidden while rows are removed and shown again at L_Exit.
        DialogLauncher.ListWindow.GridSheet.Visible = False

        If DataLoader.RunFileOperation("del", o1App.nGrpNow, 0, 1, nAasDelGrp, qAasDelKey) = False Then
            GoTo L_Exit
        End If

        ' aZzc_SchExe runs only after a successful delete.
        Call aZzc_SchExe()
        bZzc_FilDel = True
L_Exit:

        '全行削除後の行位置補正
        With DialogLauncher.ListWindow.GridSheet

            ' When the last row is deleted, the saved position can be past the end. For example,
            ' deleting row 10 of 10 leaves 9 rows, so the cursor goes to row 9.
            If nFocusRow > .MaxRows Then '最大行数より大きい場合は、最大行数とする。
                nFocusRow = .MaxRows
            End If
            SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nFocusRow)

        End With


        ' Always runs, so the grid comes back even if the delete failed or was cancelled.
        DialogLauncher.ListWindow.GridSheet.Visible = True

        'タブの挙動
        SendKeys.Send("{Tab}")


        Call aZzc_Msg(False, "しばらくお待ちください…")

    End Function
    Public Function MoveCustomerFile() As Boolean
        '機能： 顧客ファイル移動
        '
        '
        '引数：
        '
        '戻値：
        '
        '備考： 元をDelする。
        '
        '
        '○授受項目：なし
        '

        '固定ローカル変数定義
        MoveCustomerFile = False
        Dim bGrpMax As Boolean  '最大行数以内

        '可変ローカル変数定義
        Dim nAasOriRow__(2) As Integer  '顧客ファイル移動元行
        Dim qAasKey__(2) As String      '顧客ファイルコピー元キー情報格納用
        Dim nAasCopyGrp As Integer      'コピー先グループ№
        Dim qOriMsg As String = ""    '顧客コピー先グループ顧客クラス差 メッセージ情報格(顧客コピー元)
        Dim qCopyMsg As String = ""   '顧客コピー先グループ顧客クラス差 メッセージ情報格(顧客コピー先)

        ' The one-based row number and the key of the active row identify the source for the move.
        nAasOriRow__(1) = DialogLauncher.ListWindow.GridSheet.ActivePosition.Row + 1 '順番号整合

        qAasKey__(1) = GetCurrentId()      'コピー元商品コード

        '顧客ファイルの最大行数(bveta.650)　越えたら移動不可

        If o1Max.MaxGroups = 1 Then     'グループ数が１つの場合

            'メッセージのval
            q0Msg = "現在の顧客ファイル（" & nAasOriRow__(1).ToString & "行目）を移動します。" & vbCrLf & vbCrLf & "顧客ファイルを移動してよろしいですか？"
            ' With a single group, the destination is the current group. There is no capacity
            ' check here, because a move within one group does not change its row count.
            q0Ttl = "■ 顧客ファイル移動 ■"

            'ＯＫ判断
            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                MoveCustomerFile = True
                GoTo L_Exit
            End If

            '現在のグループをコピー先セット
            nAasCopyGrp = o1App.nGrpNow
        Else

            'グループ選択メニュー画面の起動
            Call ResetSelectionState()
            ' The picker starts with the current group preselected. Closing it without a choice
            ' returns True with nothing moved.
            SelectionState.Kind = "grp"
            SelectionState.Selected = o1App.nGrpNow
            Call DialogLauncher.RunCommand("sel1", "")

            If SelectionState.Entered = False Then
                MoveCustomerFile = True
                GoTo L_Exit
            End If

            'コピー先グループセット
            nAasCopyGrp = SelectionState.Selected


            '2006.04.07 Copyクラスとcopy先クラスとの違い比較 start

            'グループ内容　グループ名セット　メッセージセット

            Select Case nAasCopyGrp
                'おなじグループ
                Case o1App.nGrpNow
                    '顧客コピー元はグループ名
                    qOriMsg = "同一グループ"
                    qCopyMsg = "" '顧客コピー先グループ名
                Case Else
                    '顧客コピー元はグループ名セット
                    qOriMsg = "「" & Groups(nAasCopyGrp).GroupName & "」" & "グループ"

                    ' The capacity check runs only for a group other than the current one, since
                    ' only then does the destination gain a row.
                    qCopyMsg = qOriMsg & "に" '顧客コピー先グループ名

                    'グループファイルロード（グループ判定）
                    If bZzc_AasRowPls(nAasCopyGrp, 1, bGrpMax) = False Then GoTo L_Exit

                    If bGrpMax = False Then
                        'メッセージのval
                        q0Msg = qCopyMsg & "顧客ファイルを移動すると、最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルを移動できません。"
                        q0Ttl = "■ 最大１グループ保存数オーバー ■"

                        DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                        MoveCustomerFile = True
                        GoTo L_Exit
                    End If
            End Select

            'コピースル場所（クラス）がコピー列も違う場合の選択
            '「元のクラス」と「先のクラス」それぞれの項目（貴金属/飲食/旅館/メンバース）であれば警告
            'メッセージセット

            '２つのフォルダのクラスが違う場合
            If Groups(o1App.nGrpNow).ClassNumber <> Groups(nAasCopyGrp).ClassNumber Then

                ' As with copy, a class mismatch between the two groups only adds a warning to the
                ' confirmation. Answering OK still moves the row.
                q0Msg = "現在の顧客ファイル（" & nAasOriRow__(1).ToString & "行目）を、" & qOriMsg & "に移動してよろしいですか？" & _
                vbCrLf & vbCrLf & "◆注意： 現在と違うクラスへの移動となります◆" & _
                vbCrLf & "　　　　　　○現在のクラス： " & q1ClaA(Groups(o1App.nGrpNow).ClassNumber) & _
                vbCrLf & "　　　　　　●コピー先クラス： " & q1ClaA(Groups(nAasCopyGrp).ClassNumber)

                q0Ttl = "■ 顧客ファイル移動 ■"

                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                    MoveCustomerFile = True
                    GoTo L_Exit
                End If
            Else

                q0Msg = "現在の顧客ファイル（" & nAasOriRow__(1).ToString & "行目）を、" & qOriMsg & "に移動します。" & vbCrLf & vbCrLf & "顧客ファイルを移動してよろしいですか？"
                q0Ttl = "■ 顧客ファイル移動 ■"

                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                    MoveCustomerFile = True
                    GoTo L_Exit
                End If
            End If

            '2006.04.07 Copyクラスとcopy先クラスとの違い比較 End

        End If

        Call aZzc_Msg(True, "しばらくお待ちください…")

        ' "mve" takes the same argument layout as "cpy": source group, destination group, count 1,
        ' row array, key array.
        If DataLoader.RunFileOperation("mve", o1App.nGrpNow, nAasCopyGrp, 1, nAasOriRow__, qAasKey__) = False Then
            GoTo L_Exit
        End If

        ' After a successful move, aZzc_SchExe runs, as it does after a delete.
        Call aZzc_SchExe()

        MoveCustomerFile = True
L_Exit:

        Call aZzc_Msg(False, "しばらくお待ちください…")

    End Function

    ''' <summary>
    ''' Appends a new customer row to the current group's grid and to q1AasA. The row is refused
    ''' when the grid already has o1Max.nAasRowS rows or more, and the new-row steps run only after
    ''' ConfirmSaveChanges returns True.
    ''' </summary>
    Public Function bZzc_FilNew() As Boolean
        '機能： 顧客ファイル新規追加
        '引数：
        '戻値：
        '備考： コントロールバー：新規ボタン
        '
        '○授受項目：なし
        '

        '固定ローカル変数定義
        bZzc_FilNew = False

        '可変ローカル変数定義
        Dim nRowCnt As Integer      '行数
        Dim nSc1Knd As Integer      '最終滞留比較ランク
        Dim qExtRow As String = "" '最終ファイル行

        'ファイルの最大行数(bveta.650)以上は追加できない
        If DialogLauncher.ListWindow.GridSheet.MaxRows >= o1Max.nAasRowS Then

            ' At or over the limit, only a message is shown and the function returns True.
            q0Msg = "１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、これ以上新規作成できません。"
            q0Ttl = "■ １グループ保存数オーバー ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            bZzc_FilNew = True

        Else
            '保存確認
            If ConfirmSaveChanges() = False Then

                'Cancel'
                bZzc_FilNew = True
                GoTo L_Exit
            End If


            ' bZzf_New supplies the key for the new row in qExtRow. If it fails, the function
            ' exits before the grid is touched.
            Call aZzc_Msg(True, "しばらくお待ちください…")

            '新規作成追加キー取得
            If DataLoader.bZzf_New("aax", qExtRow) = False Then GoTo L_Exit

            'Add対するヘッダーデータ作成
            '　マスタ１行目（データ）を新規追加
            With DialogLauncher.ListWindow.GridSheet
                ' Redraw is turned off while the grid is changed, and every exit from this block
                ' turns it back on.
                .Redraw = False

                '必要ファイル追加(sveta顧客情報・リンク用キー)
                '追加始点ファイル行
                nRowCnt = .MaxRows
                '追加行
                ReDim Preserve q1AasA(87, nRowCnt + 1 + 1)

                ' q1AasA is indexed (field, row) with one-based rows. Redim Preserve can only
                ' enlarge the last dimension, so the field bound stays 87 while the row bound
                ' grows. For example, with 5 rows the new entry is index 6 and the bound becomes
                ' 7. Field 1 receives the initial state, field 83 the creation date and field 86
                ' the key.
                q1AasA(1, nRowCnt + 1) = Screens(1).Result                                          '顧客状態（結果）セット
                q1AasA(83, nRowCnt + 1) = FormatDate(-1, False, 11)                                 '作成日セット＝SX
                q1AasA(86, nRowCnt + 1) = qExtRow                                                   '顧客キー情報更新格納

                '行追加・追加行へ移動
                .MaxRows = .MaxRows + 1
                ' After the increment, MaxRows equals the new row's one-based number, and that row
                ' becomes active.
                nRowCnt = .MaxRows
                SheetHelper.MoveActive(DialogLauncher.ListWindow.GridSheet, 3, nRowCnt)

                '滞留ランク
                If SearchState.FollowMode = 1 Then
                    '最終滞留比較ランクを取得

                    If DataLoader.RunDataOperation("sc1", 0, nSc1Knd) = False Then
                        ' If the "sc1" lookup fails, redraw is restored before leaving, because
                        ' the With block is exited early.
                        .Redraw = True
                        GoTo L_Exit
                    End If

                    ' When SearchState.FollowMode is 1, the initial state is replaced according to
                    ' the "sc1" result: 1 selects Screens(2).Result and any other value selects
                    ' Screens(3).Result. The screen is then recoloured and aZzc_SchAab runs.
                    Select Case nSc1Knd
                        Case 1
                            q1AasA(1, nRowCnt) = Screens(2).Result
                        Case Else
                            q1AasA(1, nRowCnt) = Screens(3).Result
                    End Select

                    Call ApplyScreenColors(0)
                    Call aZzc_SchAab()

                End If

                Call aZzc_NavDsp()

                .Redraw = True
            End With

            '一覧の場合は現在作業中の顧客ファイルにもコピーする
            If q1AaaKnd <> "aas" Then


                '前後処理
                If LoadAaxFile() = False Then GoTo L_Exit

            End If

            ' A view other than "aas" also needs the working file reloaded through LoadAaxFile
            ' before success is reported.
            bZzc_FilNew = True

        End If

L_Exit:

        Call aZzc_Msg(False, "しばらくお待ちください…")

    End Function

    ''' <summary>
    ''' Copies every row selected in the list grid, in a single RunFileOperation("cpy") call. It
    ''' follows the single-row copy flow, but the capacity check and the messages use the selected
    ''' row count.
    ''' </summary>
    Public Function CopySelectedRows() As Boolean
        '機能：Flexコピー
        '引数：
        '戻値：
        '備考：
        '○授受項目：なし

        '固定ローカル変数定義
        CopySelectedRows = False

        Dim bGrpMax As Boolean  '顧客ファイル行（数）以内判定
        Dim nlnk As Integer '選択した行数
        Dim nAasCopyGrp As Integer  '顧客ファイルコピー先グループ
        Dim ncopyrow As Integer

        '可変ローカル変数定義
        Dim nFlxOriRow() As Integer      'コピー元行№
        Dim qFlxOriKey() As String       '顧客ファイルコピー元キー情報格納用
        Dim qOriMsg As String = ""        '顧客コピー先グループ顧客クラス差 メッセージ情報格(顧客コピー元)
        Dim qCopyMsg As String = ""       '顧客コピー先グループ顧客クラス差 メッセージ情報格(顧客コピー先)

        'Flexリンク情報取得
        DialogLauncher.RunCommand("flx1", "cpy")

        '選択行数
        nlnk = LinkCount

        '選択行なし？
        If nlnk = 0 Then
            ' When "flx1" reports no selected rows, the function returns True without any prompt.
            CopySelectedRows = True
            GoTo L_Exit
        End If

        ' The arrays are one-based and sized to the selection count plus spare slots. Only indexes
        ' 1 to nlnk are filled.
        ReDim nFlxOriRow(nlnk + 1)
        ReDim qFlxOriKey(nlnk + 1)


        '顧客ファイル最大行数(bveta.650)　越えたらコピー不可
        If o1Max.MaxGroups = 1 Then

            'グループ１つ
            If bZzc_AasRowPls(o1App.nGrpNow, nlnk, bGrpMax) = False Then GoTo L_Exit
            ' The capacity check adds the whole selection. For example, with a limit of 100, 95
            ' existing rows and 6 selected rows give 101, so the copy is refused and the user is
            ' asked to select fewer rows.
            If bGrpMax = False Then
                'メッセージのval
                q0Msg = "顧客ファイルを選択分（" & Format(nlnk, "###,###,##0") & "行）コピーすると、" & _
                "最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルをコピーできません。" & vbCrLf & vbCrLf & _
                "最大１グループ保存数までの範囲で、再度選択しなおしてください。"
                q0Ttl = "■ 最大１グループ保存数オーバー ■"

                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                CopySelectedRows = True
                GoTo L_Exit
            End If

            '確認メッセージ
            q0Msg = "顧客ファイル選択分（" & Format(nlnk, "###,###,##0") & "行）コピーします。" & vbCrLf & vbCrLf & "顧客ファイルをコピーしてよろしいですか？"
            q0Ttl = "■ 顧客ファイルコピー ■"

            If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                CopySelectedRows = True
                GoTo L_Exit
            End If

            '現在のグループをコピー先セット
            nAasCopyGrp = o1App.nGrpNow

        Else

            'グループ選択
            Call ResetSelectionState()
            ' In multi-group mode, the destination comes from the group picker, and its capacity
            ' is checked against the full selection count.
            SelectionState.Kind = "grp"
            SelectionState.Selected = o1App.nGrpNow
            Call DialogLauncher.RunCommand("sel1", "")

            If SelectionState.Entered = False Then
                CopySelectedRows = True
                GoTo L_Exit
            End If

            'コピー先グループセット
            nAasCopyGrp = SelectionState.Selected

            'ファイル行数よりコピー先の最大行(bveta.650)が大きくなる場合、コピー不可

            If bZzc_AasRowPls(nAasCopyGrp, nlnk, bGrpMax) = False Then GoTo L_Exit

            Select Case nAasCopyGrp
                'おなじグループ
                Case o1App.nGrpNow
                    '顧客コピー元はグループ名
                    qOriMsg = "同一グループ"
                    qCopyMsg = "" '顧客コピー先グループ名
                Case Else
                    '顧客コピー元はグループ名セット
                    qOriMsg = "「" & Groups(nAasCopyGrp).GroupName & "」" & "グループ"

                    qCopyMsg = qOriMsg & "に" '顧客コピー先グループ名
            End Select


            If bGrpMax = False Then
                'メッセージのval
                q0Msg = qCopyMsg & "顧客ファイルを選択分（" & Format(nlnk, "###,###,##0") & "行）コピーすると、" & _
                "最大１グループ保存数（" & Format(o1Max.nAasRowS, "###,###,##0") & "）をこえるため、顧客ファイルをコピーできません。"
                q0Ttl = "■ 最大１グループ保存数オーバー ■"

                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                CopySelectedRows = True
                GoTo L_Exit
            End If
            'コピースル場所（クラス）がコピー列も違う場合の選択
            '「元のクラス」と「先のクラス」それぞれの項目（貴金属/飲食/旅館/メンバース）であれば警告
            'メッセージセット

            '２つのフォルダのクラスが違う場合
            If Groups(o1App.nGrpNow).ClassNumber <> Groups(nAasCopyGrp).ClassNumber Then

                ' A different ClassNumber in the destination group only adds a warning. The copy
                ' continues on OK.
                q0Msg = "顧客ファイルを選択分（" & Format(nlnk, "###,###,##0") & "行）、" & qOriMsg & "にコピーしてよろしいですか？" & _
                vbCrLf & vbCrLf & "◆注意： 現在と違うクラスへのコピーとなります◆" & _
                vbCrLf & "　　　　　　○現在のクラス： " & q1ClaA(Groups(o1App.nGrpNow).ClassNumber) & _
                vbCrLf & "　　　　　　●コピー先クラス： " & q1ClaA(Groups(nAasCopyGrp).ClassNumber)
                q0Ttl = "■ 顧客ファイルコピー ■"

                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                    CopySelectedRows = True
                    GoTo L_Exit
                End If

            Else
                q0Msg = "顧客ファイルを選択分（" & Format(nlnk, "###,###,##0") & "行）、" & qOriMsg & "にコピーします。" & vbCrLf & vbCrLf & "顧客ファイルをコピーしてよろしいですか？"
                q0Ttl = "■ 顧客ファイルコピー ■"

                If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
                    CopySelectedRows = True
                    GoTo L_Exit
                End If
            End If
        End If

        Call aZzc_Msg(True, "しばらくお待ちください…")


        '選択行№・キー格納
        With DialogLauncher.ListWindow.GridSheet

            ' LinkIntArray holds one-based row numbers, so 1 is subtracted to address the grid.
            ' For example, row 5 reads the cell in column 85 at grid row 4. Setting CellPosition
            ' moves the current cell, and CellText then returns that row's key.
            For ncopyrow = 1 To nlnk
                nFlxOriRow(ncopyrow) = LinkIntArray(ncopyrow)
                .CellPosition = New Position(85, nFlxOriRow(ncopyrow) - 1)

                qFlxOriKey(ncopyrow) = .CellText

            Next ncopyrow

        End With


        ' Every selected row and key is passed in one call, with the count nlnk.
        If DataLoader.RunFileOperation("cpy", o1App.nGrpNow, nAasCopyGrp, nlnk, nFlxOriRow, qFlxOriKey) = False Then GoTo L_Exit

        ' As with the single-row copy, the screen is refreshed only when the two groups share a
        ' class.
        If Groups(o1App.nGrpNow).ClassNumber = Groups(nAasCopyGrp).ClassNumber Then
            'クラスが違うと行数も増える為、
            '表示する場合は、他のクラスへのコピーは、row1位置を選択

            Call ApplyScreenColors(0)
        End If


        CopySelectedRows = True

L_Exit:

        Call aZzc_Msg(False, "しばらくお待ちください…")


    End Function

    ''' <summary>
    ''' Deletes every row selected in the list grid of the current group after one confirmation,
    ''' then runs aZzc_SchExe. An empty selection or a cancel returns True with nothing deleted.
    ''' </summary>
    Public Function bZzc_FlxDel() As Boolean
        '機能：Flexから削除
        '引数：
        '戻値：
        '備考：Flexファイルから削除
        '○授受項目：なし

        Dim nlnk As Integer
        Dim nRow As Integer '選択した行位置

        bZzc_FlxDel = False

        '選択行を求めてFlxを削除
        DialogLauncher.RunCommand("flx1", "del")


        '選択行数
        nlnk = LinkCount

        '選択行なし？
        If nlnk = 0 Then
            bZzc_FlxDel = True
            GoTo L_Exit
        End If

        '選択行数
        Dim nFlxOriRow(nlnk + 1) As Integer
        ' Declared only after the selection is known to be non-empty, with the same one-based
        ' layout as in CopySelectedRows.
        Dim qFlxOriKey(nlnk + 1) As String

        '確認メッセージ
        q0Msg = "顧客ファイルを選択分（" & Format(nlnk, "###,###,##0") & "行）、削除します。" & vbCrLf & vbCrLf & "顧客ファイルを削除してよろしいですか？"
        q0Ttl = "■ 顧客ファイル削除 ■"

        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> vbOK Then
            bZzc_FlxDel = True
            GoTo L_Exit
        End If

        Call aZzc_Msg(True, "しばらくお待ちください…")

        '選択行№・キー格納
        With DialogLauncher.ListWindow.GridSheet

            ' Each key is read from column 85 of the selected row, with the one-based row number
            ' converted to a zero-based grid row before the read.
            For nRow = 1 To nlnk
                nFlxOriRow(nRow) = LinkIntArray(nRow) '選択行№
                .CellPosition = New Position(85, nFlxOriRow(nRow) - 1) 'selectした行№にfocus移動

                qFlxOriKey(nRow) = .CellText                                    '顧客キー情報
            Next nRow

        End With

        ' A destination group of 0 is passed, as in bZzc_FilDel.
        If DataLoader.RunFileOperation("del", o1App.nGrpNow, 0, nlnk, nFlxOriRow, qFlxOriKey) = False Then GoTo L_Exit

        '**ロード時の初期表示ファイル行探し
        Call aZzc_SchExe()

        'フラグON
        bZzc_FlxDel = True

L_Exit:

        ' Clears the wait message on every path, including the no-selection and cancel exits that
        ' never showed it.
        Call aZzc_Msg(False, "しばらくお待ちください…")

    End Function

End Module
