''' <summary>
''' Keeps per-group database files on a USB drive in step with the local ones, comparing last-write
''' dates and copying in whichever direction the user picks. Load applies sheet and form settings
''' while the form is hidden. Shown then loads settings, fills GroupSheet with dates and "●" newer
''' markers, copies program files to the drive and checks free space. Row buttons go to aDko_Btn and
''' the three bulk buttons go to aDko_UpdAll. Both back up the target as ".bkd", copy, optionally
''' copy images through aDko_UpdImg and reset the row's markers. Message text travels through the
''' shared AppUtilities.q0Msg and q0Ttl before each n_MsgBox call.
''' </summary>
Public Class UsbSyncForm
    '
    '   定数定義
    '
    Const z2FrmTtl As String = "どこでも『顧客番』"             'フォームのタイトル
    ''' <summary>
    ''' Applied with z2FrmMinWid as the form's MinimumSize in aDko_Prp; the starting height comes
    ''' from the screen size instead, so this only limits how small the user can make the window.
    ''' </summary>
    Const z2FrmMinHei As Integer = 480                          '最小フォームの高さ
    Const z2FrmMinWid As Integer = 800                          '最小フォームの幅

    '
    '   イベント系
    '
    Private Sub fst5_Load(sender As Object, e As EventArgs) Handles Me.Load
        '
        '   読み込み時
        '
        '------------------------------------------------------------------------------------------------------------------
        '   初期処理
        '------------------------------------------------------------------------------------------------------------------
        '
        AppUtilities.a_FrmHid(Me)                                         'フォームを不可視（起動時のチラツキ対策）
        ' Runs while the form is hidden, so sheet initialization and sizing finish before the
        ' first paint; reading file dates and copying wait until Shown.
        aDko_Prp()                                                        '（フォーム・コントロール・変数等の）プロパティを設定する
    End Sub

    ''' <summary>
    ''' Order matters here: the INI load comes before aDko_SetCon so the grid is filled after
    ''' settings are read, the program-file copy to the drive runs before the free-space check, and
    ''' that check runs last so its warning appears over the filled form.
    ''' </summary>
    Private Sub fst5_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '
        '       型   名   ： fst5_表示時
        '       処理概要  ： フォーム表示時の処理
        '       戻り値    ： なし
        '
        'INI組込項目読込み
        SheetHelpers.aZzc_SetMdb()
        ' The load result is kept in DummyFlag and not tested, so the form goes on to fill the
        ' grid whatever LoadData returns.
        AppUtilities.DummyFlag = DataLoader.LoadData("ini", "", "", "")     'INI組込項目読込み
        '
        Call aDko_SetCon()                                                 'コントロールを設定する
        ' q0Msg and q0Ttl are shared fields that every message in this form sets right before
        ' calling n_MsgBox, so each call overwrites the previous text.
        AppUtilities.q0Msg = "意図しない上書き防止を考慮して、必要最小限の更新をおすすめいたします。"
        AppUtilities.q0Ttl = "■ どこでも『顧客番』 ■"
        ' Informational only; the returned value is stored in DummyCount and never read.
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        AppUtilities.a_FrmCtr(Me, False)
        ' Program files and dko1.lic are written to the drive before aDko_DskSpc measures free
        ' space, so that measurement already reflects them.
        aDko_KobCpy()                                                       '顧客番をコピーする
        Me.Cursor = Cursors.Default
        ' When the local files are larger than the room on the drive this shows a warning and puts
        ' focus on the close button.
        aDko_DskSpc()                                                       'ＵＳＢメモリの空き容量を確認する
    End Sub

    ''' <summary>
    ''' Mode 1 sets every checkbox in column 0 of GroupSheet to True.
    ''' </summary>
    Private Sub BtnAll1_Click(sender As Object, e As EventArgs) Handles BtnAll1.Click
        '
        '   全選択ボタンクリック時
        '
        Call aDko_All(1)                                                    '全て選択とする

    End Sub

    ''' <summary>
    ''' Mode 2 clears every checkbox through the same range write in aDko_All.
    ''' </summary>
    Private Sub BtnAll2_Click(sender As Object, e As EventArgs) Handles BtnAll2.Click
        '
        '   全解除ボタンクリック時
        '
        Call aDko_All(2)                                                    '全て解除とする
    End Sub

    Private Sub BtnClo1_Click(sender As Object, e As EventArgs) Handles BtnClo1.Click
        '
        '   閉じるボタンクリック時
        '
        'ウインドウを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mode 3 copies the drive's file over the local one, but only for checked rows whose
    ''' drive-side marker shows "●".
    ''' </summary>
    Private Sub BtnFrm1_Click_1(sender As Object, e As EventArgs) Handles BtnFrm1.Click
        '
        '   　「ＵＳＢから更新」ボタンクリック時
        '
        'チェックがある行のＤＢファイルをＵＳＢから更新する
        aDko_UpdAll(3)
    End Sub

    Private Sub BtnHlp1_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        '
        '   ヘルプボタンクリック時
        '
        SheetHelpers.ShowHelpTopic(Me, "fst5")                              'ヘルプを起動する
    End Sub

    ''' <summary>
    ''' Copies the master/settings files and the group-000 database; no grid row changes because
    ''' grid rows start at group 1.
    ''' </summary>
    Private Sub BtnMsx1_Click(sender As Object, e As EventArgs) Handles CopyMasterButton.Click
        '
        '   　「マスタ／設定関連をＵＳＢへコピーする」
        '
        aDko_MasSet()       'マスタ／設定関連のＤＢをＵＳＢへコピーする

    End Sub

    ''' <summary>
    ''' Mode 2 reaches the Case Else branch of aDko_UpdAll, which copies each checked row in
    ''' whichever direction its "●" marker points.
    ''' </summary>
    Private Sub BtnNew1_Click_1(sender As Object, e As EventArgs) Handles BtnNew1.Click
        '
        '   「最新に更新」ボタンクリック時
        '
        'チェックがある行のＤＢファイルを新しい方で上書きする
        aDko_UpdAll(2)
    End Sub


    Private Sub BtnSit1_Click(sender As Object, e As EventArgs) Handles BtnSit1.Click
        '
        '   サービス購入ポータル表示ボタンクリック時
        '
        SheetHelpers.aZzc_Sit(True, "https://www.vendor.example/service/purchase.html")     '購入ポータルページを表示する

    End Sub

    ''' <summary>
    ''' Mode 1 copies local files to the drive, but only for checked rows whose local-side marker
    ''' shows "●".
    ''' </summary>
    Private Sub BtnTou1_Click_1(sender As Object, e As EventArgs) Handles BtnTou1.Click
        '
        '   「ＵＳＢへ更新」ボタンクリック時
        '
        'チェックがある行のＤＢファイルをＵＳＢへコピーする
        aDko_UpdAll(1)
    End Sub

    ''' <summary>
    ''' Redraws the period cells once RunCommand returns, so an extended end date shows without
    ''' waiting for the hourly timer.
    ''' </summary>
    Private Sub BtnUse1_Click(sender As Object, e As EventArgs) Handles BtnUse1.Click
        '
        '   サービス延長ボタンクリック時
        '
        DialogLauncher.RunCommand("fst4", "")                               'サービス延長画面を開く
        aDko_InfDsp()                                                       '利用期限情報を表示する
    End Sub


    ''' <summary>
    ''' Fires hourly, with the interval set in aDko_Prp; each tick recomputes the remaining days and
    ''' can close the form when the period has run out.
    ''' </summary>
    Private Sub TmrDko1_Tick(sender As Object, e As EventArgs) Handles RefreshTimer.Tick
        '
        '   タイマー発生時
        '
        aDko_InfDsp()
    End Sub

    ''' <summary>
    ''' A cell notification acts only when OnCellNotify leaves bDo True; bRC1 and bDmy are passed
    ''' but not read afterwards.
    ''' </summary>
    Private Sub XtaDko1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles GroupSheet.CellNotify
        '
        '       シートコントロールセル通知
        '
        'キー入力制御
        Dim bDo As Boolean = False
        Dim bRC1 As Boolean = False
        Dim bDmy As Boolean = False
        'キー入力制御する
        Call SheetHelper.OnCellNotify(GroupSheet, e, 1, bRC1, bDo, bDmy)
        '入力有りか？（キーでアクションする場合）
        If bDo Then
            ' aDko_Btn chooses the copy direction from the column of the notified cell.
            Call aDko_Btn(e)                                                    'チェックボタンがクリックされた時
        End If
    End Sub

    Private Sub XtaDko1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles GroupSheet.ColumnWidthChanged
        '
        '   シートコントロール　列幅変更時
        '
        Call SheetHelper.aXta_ColWid(GroupSheet)                         'シートコントロール　列幅変更時

    End Sub

    Private Sub XtaDko1_GotFocus(sender As Object, e As EventArgs) Handles GroupSheet.GotFocus
        '
        '   シートコントロールフォーカスを得た時
        '
        Call SheetHelper.OnGotFocus(GroupSheet)                          'シートコントロールフォーカスを得た時

    End Sub

    Private Sub XtaDko1_KeyDown(sender As Object, e As KeyEventArgs) Handles GroupSheet.KeyDown
        '
        '       シートコントロールキーダウン
        '
        Dim bRC1 As Boolean = False
        Dim bDo As Boolean = False
        Call SheetHelper.aXta_KeyDwn(GroupSheet, e, 11, bRC1, bDo)

    End Sub

    Private Sub XtaDko1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles GroupSheet.KeyPress
        '
        '       シートコントロールキープレス
        '
        'キー制限する場合はパラメータを設定する
        Dim bDo As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, bDo)
    End Sub

    Private Sub XtaDko1_KeyUp(sender As Object, e As KeyEventArgs) Handles GroupSheet.KeyUp
        '
        '       シートコントロールキーアップ
        '
        Call SheetHelper.aXta_KeyUpp(GroupSheet, e)             'シートコントロールキーアップ時

    End Sub

    Private Sub XtaDko1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles GroupSheet.LeaveCell
        '
        '   フォーカスを失うとき
        '
        Call SheetHelper.aXta_LeaveCel(GroupSheet)              'フォーカスを失うとき

    End Sub

    ''' <summary>
    ''' Same key handling as GroupSheet, but nothing is done with bDo afterwards, so cells on the
    ''' period sheet never start an action.
    ''' </summary>
    Private Sub XtaUse1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaUse1.CellNotify
        '
        '   シートコントロール　セル通知
        '
        'キー入力制御
        Dim bDo As Boolean = False
        Dim bRC1 As Boolean = False
        Dim bDmy As Boolean = False
        'キー入力制御する
        Call SheetHelper.OnCellNotify(XtaUse1, e, 1, bRC1, bDo, bDmy)

    End Sub

    Private Sub XtaUse1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaUse1.ColumnWidthChanged
        '
        '   シートコントロール　列幅変更時
        '
        Call SheetHelper.aXta_ColWid(XtaUse1)                        'シートコントロール　列幅変更時

    End Sub

    Private Sub XtaUse1_GotFocus(sender As Object, e As EventArgs) Handles XtaUse1.GotFocus
        '
        '   シートコントロールフォーカスを得た時
        '
        Call SheetHelper.OnGotFocus(XtaUse1)                             'シートコントロールフォーカスを得た時

    End Sub

    Private Sub XtaUse1_KeyDown(sender As Object, e As KeyEventArgs) Handles XtaUse1.KeyDown
        '
        '   シートコントロールキーダウン
        '
        Dim bRC1 As Boolean = False
        Dim bDo As Boolean = False
        Call SheetHelper.aXta_KeyDwn(XtaUse1, e, 11, bRC1, bDo)

    End Sub

    Private Sub XtaUse1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles XtaUse1.KeyPress
        '
        '   シートコントロールキープレス
        '
        'キー制限する場合はパラメータを設定する
        Dim bDo As Boolean = False
        Call SheetHelper.aXta_KeyPrs(e, bDo)

    End Sub

    Private Sub XtaUse1_KeyUp(sender As Object, e As KeyEventArgs) Handles XtaUse1.KeyUp
        '
        '   シートコントロールキーアップ
        '
        Call SheetHelper.aXta_KeyUpp(XtaUse1, e)                'シートコントロールキーアップ時

    End Sub

    Private Sub XtaUse1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaUse1.LeaveCell
        '
        '   フォーカスを失うとき
        '
        Call SheetHelper.aXta_LeaveCel(XtaUse1)                 'フォーカスを失うとき

    End Sub


    '
    '   プロシージャー
    '
    Private Sub aDko_All(ByVal nKnd As Integer)
        '
        '       型   名   ： aDko_All
        '       処理概要  ： 全選択、全選択解除を指示する
        '       戻り値    ： なし
        '       引数      ： nKnd     以下のいずれかを指定する
        '                                       1     全選択
        '                                       2     全選択解除
        '
        Dim bSet As Boolean = False                                         '設定する（True）？解除する（False）？
        Dim nRow As Integer = 0
        '
        '   引数を確認して処理を振り分ける
        Select Case nKnd
            ' Any nKnd other than 1 leaves bSet False, so an unexpected value clears the
            ' checkboxes rather than setting them.
            Case 1       '全選択ボタン指示

                'フラグセット
                bSet = True

            Case 2       '全選択解除指示

                'フラグセット
                bSet = False

        End Select

        'シート全体にフラグをセットする
        With GroupSheet
            ' The range spans only column 0, the checkbox column that bXta_Get reads as column 1,
            ' from row 0 to the last row.
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(0, 0, 0, .MaxRows - 1)
            ' The Boolean is written as its text, "True" or "False".
            .CellValue = bSet.ToString
        End With

        'イベントを吐き出す
        Call SheetHelper.aXta_DoEvents(GroupSheet)                       'コントロールの処理をさせる
    End Sub

    ''' <summary>
    ''' Handles one row's button. The one-based column picks the direction: 5 copies to the drive, 6
    ''' copies toward the newer side and 7 copies from the drive. After the user confirms, images
    ''' are copied if requested. The target is then backed up and overwritten in a retry loop, and
    ''' the row's markers and date cell are updated.
    ''' </summary>
    Private Sub aDko_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        '
        '   チェクボックスボタンが押された時
        '
        Dim nCol As Integer = 0                                             'セル位置　カラム
        Dim nCol2 As Integer = 0                                            'セル位置　カラム２
        Dim nRC1 As Integer = 0                                             'エラー時に利用
        Dim nGrp As Integer = 0                                             'グループ番号
        Dim nRow As Integer = 0                                             'セル位置　ロー
        Dim sCpy As String = ""                                             'コピー元　日付
        Dim sOK As String = ""                                              'エラー時に利用
        Dim sInx As String = ""                                             'グループインデックス３桁
        Dim sFrm As String = ""                                             'コピー元
        Dim sTo As String = ""                                              'コピー先
        '
        'イベントデータよりセル位置の行インデックスを取得する
        nCol = e.Position.Column + 1                                        '列インデックスを取得
        ' Column and row are made one-based here; the Position objects written later subtract 1
        ' again.
        nRow = e.Position.Row + 1                                           '行インデックスを取得
        '
        '該当のグループインデックスをセット
        nGrp = 0
        ' Rows outside 1 to MaxGroups leave nGrp at 0, so they map to group code "000" and to
        ' AppData.q1FilA(0).
        If nRow >= 1 AndAlso nRow <= SheetHelpers.o1Max.MaxGroups Then nGrp = nRow      'グループ番号がただしいか確認
        ' Pads the group number to three digits: group 7 gives "0007", whose right three
        ' characters "007" build names such as kob5x007.mdb.
        sInx = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)          'グループコード
        '
        Select Case nCol
            ' Column 5 copies local to drive without looking at the newer markers, unlike mode 1
            ' of aDko_UpdAll, which skips rows not marked.
            Case Is = 5
                '
                'ＵＳＢへの更新
                AppUtilities.q0Msg = "更新は、ＤＢファイル個々のデータでなく、ファイルの新旧で判断しています。" & vbCrLf & vbCrLf &
                              "注意： ＤＢファイルのデータが上書きされますので、慎重に実行してください。" & vbCrLf & vbCrLf &
                              "ＵＳＢへ更新を実行してよろしいですか？"
                AppUtilities.q0Ttl = "■ ＵＳＢへ更新 ■"
                ' Any answer other than 1 leaves before a file or image is touched.
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, False) <> 1 Then Exit Sub

                'ＤＢをコピーする
                sFrm = AppData.q1FilA(nGrp)      'コピー元
                sTo = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"      'コピー先

                'コピー元の日付を取得する
                sCpy = SheetHelper.qXta_Get(GroupSheet, 3, nRow, 1, False)
                nCol2 = 9

                '画像ファイルも更新するか？
                If nGrp > 0 Then Call aDko_UpdImg(nGrp, True)
            Case Is = 6
                '
                '最新に更新
                AppUtilities.q0Msg = "更新は、ＤＢファイル個々のデータでなく、ファイルの新旧で判断しています。" & vbCrLf & vbCrLf &
                              "どちらが新しいかわかっている場合は、できる限り［ＵＳＢへ更新］か［ＵＳＢから更新］を実行してください。" & vbCrLf & vbCrLf &
                              "注意： ＤＢファイルのデータが上書きされますので、慎重に実行してください。" & vbCrLf & vbCrLf &
                              "最新更新を実行してよろしいですか？"
                AppUtilities.q0Ttl = "■ 最新更新 ■"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, False) <> 1 Then Exit Sub

                'ファイルが新しい方で上書きする
                If SheetHelper.qXta_Get(GroupSheet, 4, nRow, 1, False) = "●" Then        '「顧客番」が新しい
                    'ＤＢをコピーする
                    sFrm = AppData.q1FilA(nGrp)
                    sTo = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"      'コピー先

                    'コピー元の日付を取得する
                    sCpy = SheetHelper.qXta_Get(GroupSheet, 3, nRow, 1, False)
                    nCol2 = 9

                    '画像ファイルも更新するか？
                    If nGrp > 0 Then Call aDko_UpdImg(nGrp, True)
                ElseIf SheetHelper.qXta_Get(GroupSheet, 8, nRow, 1, False) = "●" Then    'ＵＳＢが新しい
                    'ＤＢをコピーする
                    sFrm = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"
                    sTo = AppData.q1FilA(nGrp) 'コピー先

                    'コピー元の日付を取得する
                    sCpy = SheetHelper.qXta_Get(GroupSheet, 9, nRow, 1, False)
                    nCol2 = 3

                    '画像ファイルも更新するか？
                    If nGrp > 0 Then Call aDko_UpdImg(nGrp, False)
                Else       'いずれも最新の場合
                    ' Reached when neither marker is set, for example with equal dates, "－" left
                    ' by an earlier copy, or a date that could not be read.
                    AppUtilities.q0Msg = "いずれも最新でないため、更新は行っておりません。"
                    AppUtilities.q0Ttl = "■ 更新対象なし ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                    Exit Sub    'すべて最新の場合は、処理を中断する
                End If
            Case Is = 7
                '
                '「ＵＳＢから更新」
                '
                AppUtilities.q0Msg = "更新は、ＤＢファイル個々のデータでなく、ファイルの新旧で判断しています。" & vbCrLf & vbCrLf &
                              "注意： ＤＢファイルのデータが上書きされますので、慎重に実行してください。" & vbCrLf & vbCrLf &
                              "ＵＳＢから更新を実行してよろしいですか？"
                AppUtilities.q0Ttl = "■ ＵＳＢから更新 ■"
                If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, False) <> 1 Then Exit Sub

                'ＤＢをコピーする
                sFrm = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"
                sTo = AppData.q1FilA(nGrp) 'コピー先

                'コピー元の日付を取得する
                sCpy = SheetHelper.qXta_Get(GroupSheet, 9, nRow, 1, False)
                nCol2 = 3

                '画像ファイルも更新するか？
                If nGrp > 0 Then Call aDko_UpdImg(nGrp, False)
        End Select

        '
        'ファイルのコピーを行う
        Do 'コピーできた時を終了条件とした繰り返し
            ' Each attempt first copies the current target to the same name plus ".bkd"; that
            ' result is ignored, so a target that does not exist yet does not stop the loop.
            AppUtilities.DummyFlag = AppUtilities.TryCopyFile(True, sTo, sTo & ".bkd", nRC1, sOK)        'バックアップを取る
            ' Only a successful copy leaves the loop; nRC1 and sOK carry the failure details into
            ' the retry prompt.
            If AppUtilities.TryCopyFile(True, sFrm, sTo, nRC1, sOK) Then Exit Do                        'ファイルをコピーする
            'エラー時再試行するか確認（再試行の場合はTrue）
            If My.Forms.RetryDialog.b_ErrRetry(nRC1, "ファイルエラー", sOK) = False Then Exit Sub
        Loop

        'コントロール更新
        With GroupSheet
            ' After a copy both files match, so both marker cells, one-based columns 4 and 8, are
            ' set to "－".
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(3, nRow - 1)      'セルのポジションを設定する
            .CellText = "－"                'ステータス

            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(7, nRow - 1)      'セルのポジションを設定する
            .CellText = "－"                'ステータス

            ' nCol2 is 9 for a copy to the drive and 3 for a copy from it, so subtracting 1
            ' addresses the destination's date cell, which receives the source's date.
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol2 - 1, nRow - 1)      'セルのポジションを設定する
            .CellText = sCpy                'コピー先の日付
        End With

        AppUtilities.q0Msg = "更新いたしました。"
        AppUtilities.q0Ttl = "■ 更新成功 ■"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        Exit Sub
    End Sub

    ''' <summary>
    ''' Totals the sizes of the local group files 0 through MaxGroups. It then takes the drive's
    ''' free space plus the sizes of the drive copies a copy would replace, and warns when the local
    ''' total is larger. Files that cannot be read count as zero.
    ''' </summary>
    Private Sub aDko_DskSpc()
        '
        '   ＵＳＢメモリの空き容量を確認する
        '
        Dim sDrv As String                                                              '「顧客番」プログラムのあるドライブ名
        Dim nDmy As Boolean = False                                                     '不要フラグ
        Dim nFre As Long                                                                '「顧客番」ファイルサイズ（バイト単位）
        Dim nDkF As Long                                                                'USBドライブ空き容量（バイト単位）
        Dim nGrp As Integer = 0                                                         'カウンター
        Dim sInx As String = ""                                                         'グループコード
        Dim sDkB As String = "？"                                                       '顧客番容量表示文字列
        Dim sDkF As String = "？"                                                       'ＵＳＢドライブ空き容量表示文字列
        '
        'ＵＳＢメモリの空き容量を取得する
        '
        nFre = 0L                                                                               'ヌルセット
        nDkF = 0L                                                                               'ヌルセット
        sDrv = AppUtilities.q_StrLft(System.Windows.Forms.Application.ExecutablePath, 2, 0).ToUpper      '「顧客番」プログラムのあるドライブを取得する

        Try
            Dim oFil1 As System.IO.FileInfo = Nothing

            '顧客番のサイズを取得する
            '-------------------------------------
            With My.Computer.FileSystem
                ' The loop starts at 0 and includes MaxGroups, so the group-000 file is counted
                ' too; a missing file throws inside the inner Try and adds nothing.
                For nGrp = 0 To SheetHelpers.o1Max.MaxGroups         'すべてのグループを対象とする
                    Try
                        oFil1 = .GetFileInfo(AppData.q1FilA(nGrp))
                        nFre += oFil1.Length
                    Catch ex As Exception

                    End Try
                Next
            End With

            'サイズをＫＢで得る
            Select Case nFre
                Case Is = 0L        'データなし
                    sDkB = "0KB"
                Case Else
                    ' Integer division by 1000, not 1024: 1,500,000 bytes gives 1500KB, and any
                    ' non-zero total below 1000 bytes is shown as 1KB rather than 0KB.
                    nFre = nFre \ 1000L                                                                                 'サイズをＫＢに換算する
                    If nFre = 0 Then nFre = 1
                    sDkB = Format(nFre, "###,###,###,##0") & "KB"                                                       '顧客番容量文字列を得る
            End Select

            'ＵＳＢメモリの空き容量を得る
            If AppUtilities.TryGetDriveInfo(AppUtilities.q_StrLft(SheetHelpers.o1App.DkoPath, 2, 0), nDmy, "", "", "", nDkF, 0L, 0, "") Then

                'ＵＳＢのＤＢサイズを加える
                '-------------------------------------
                With My.Computer.FileSystem
                    ' The drive copies' sizes are added to the free space because copying would
                    ' overwrite them, so that space is available as well.
                    For nGrp = 0 To SheetHelpers.o1Max.MaxGroups         'すべてのグループを対象とする
                        Try
                            sInx = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)            'グループコード
                            oFil1 = .GetFileInfo(SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb")
                            nDkF += oFil1.Length
                        Catch ex As Exception

                        End Try
                    Next
                End With

                'サイズをＫＢで得る
                Select Case nDkF
                    Case Is = 0L        'データなし
                        sDkF = "0KB"
                    Case Else
                        ' Converted to KB by the same rule, so the comparison below is KB against
                        ' KB.
                        nDkF = nDkF \ 1000L                                                                                 'サイズをＫＢに換算する
                        If nDkF = 0 Then nDkF = 1
                        sDkF = Format(nDkF, "###,###,###,##0") & "KB"                                                       'ＵＳＢ空き容量文字列を得る
                End Select
            End If
        Catch ex As Exception
        End Try

        '空き容量が顧客番のサイズ以上かどうか判断する
        If nFre > nDkF Then
            AppUtilities.q0Msg = "ＵＳＢドライブの空き容量をご確認ください。" & vbCrLf & vbCrLf &
                          "　◆『顧客番』ファイルサイズ： " & sDkB & vbCrLf &
                          "　◆ＵＳＢメモリの空き容量： " & sDkF & vbCrLf & vbCrLf &
                          "あきらかに容量不足になると考えられる場合は、同ウインドウを閉じて、（空き容量の多い）違うＵＳＢメモリに変更し、再度同処理を実行することをお薦めいたします。"
            AppUtilities.q0Ttl = "■ ＵＳＢドライブ容量確認 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            ' Focus moves to the close button, in line with the message's advice to close the
            ' window and switch to another drive.
            BtnClo1.Focus()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Shows the drive, end date, days left and user count on XtaUse1, and colors the days cells by
    ''' how close the end is. It closes the form once the end date has passed.
    ''' </summary>
    Private Sub aDko_InfDsp()
        '
        '   サービス利用期間関連情報を表示する
        '
        Dim nDaS As Long = 0L                                               'サービス期間
        Dim nXYM(4) As Integer                                              '年月日バッファ
        Dim dStr1 As System.DateTime                                        '日付型変数１
        Dim dEnd1 As System.DateTime                                        '日付型変数２
        ' Static, so its value survives between calls from Shown, the timer and the extension
        ' button; the near-expiry message therefore appears at most once per form instance.
        Static bFrs As Boolean = True                                       '期限間近のメッセージを表示する
        Dim sDmy As String = ""                                             'ダミー引数結果
        '
        '期間を日付型で取得する
        nXYM(1) = SheetHelpers.o1App.nDkoUse \ 10000
        ' nDkoUse is split as a YYYYMMDD number: integer division by 10000 gives the year, the
        ' middle two digits give the month and Mod 100 gives the day.
        nXYM(2) = (SheetHelpers.o1App.nDkoUse Mod 10000) \ 100
        nXYM(3) = SheetHelpers.o1App.nDkoUse Mod 100
        dStr1 = New System.DateTime(Now.Year, Now.Month, Now.Day, 0, 0, 0)      '現在日を得る
        ' The end is the last second of the final day while the start is today's midnight, so the
        ' final day itself still counts as usable time.
        dEnd1 = New System.DateTime(nXYM(1), nXYM(2), nXYM(3), 23, 59, 59)
        ' The hours between the two are divided by 24 with integer division, giving whole days
        ' remaining.
        nDaS = DateDiff(DateInterval.Hour, dStr1, dEnd1) \ 24                   '期間を得る
        '
        'サービス期間情報を表示する
        '
        With XtaUse1
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)      'セルのポジションを設定する
            ' The two leftmost characters of DkoPath, the drive letter and colon.
            .CellText = AppUtilities.q_StrLft(SheetHelpers.o1App.DkoPath, 2, 0)      'ＵＳＢドライブ
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, 0)      'セルのポジションを設定する
            .CellText = AppUtilities.FormatDate(SheetHelpers.o1App.nDkoUse, False, 23) & "まで"             'サービス期間
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(2, 0)      'セルのポジションを設定する
            .CellText = "（あと" & nDaS.ToString & "日）"              'サービス残日数
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(3, 0)      'セルのポジションを設定する
            .CellText = SheetHelpers.o1App.DkoUserCount.ToString & "ユーザまで利用可能"
            '
        End With
        '
        'サービス残日数が３日以内の場合は、フォントカラーを赤にする
        '
        Select Case nDaS
            ' A negative count means the end date has passed; the form closes even when this runs
            ' from Shown through aDko_SetCon.
            Case Is < 0L                                                    '既に期限切れのため、ウインドウを閉じる

                Me.Close()

            ' Zero to three days shows red on yellow, plus the warning message whose single
            ' showing bFrs controls.
            Case 0L To 3L

                Call SheetHelper.ClearColors(XtaUse1, 2, 1, Color.Red, Color.Yellow, False)
                Call SheetHelper.ClearColors(XtaUse1, 3, 1, Color.Red, Color.Yellow, False)
                If bFrs Then
                    AppUtilities.q0Msg = "どこでも『顧客番』サービス利用期間が、あと" & nDaS.ToString & "日となりました。" & vbCrLf & vbCrLf &
                                  "サービス利用期間を延長される場合は、［サービス購入ページ表示］でサービスコードをご購入いただき、［サービス延長］で延長手続きしてください。"
                    AppUtilities.q0Ttl = "■ サービス利用期間迫る ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                    bFrs = False
                End If

            Case 4L To 9L

                'フォントカラーを赤にする
                Call SheetHelper.ClearColors(XtaUse1, 2, 1, Color.Red, Color.AliceBlue, False)
                Call SheetHelper.ClearColors(XtaUse1, 3, 1, Color.Red, Color.AliceBlue, False)

            ' Ten days or more restores the navy-on-AliceBlue colors set in aDko_Prp, which also
            ' undoes the warning colors after an extension.
            Case Else

                'フォントカラーを紺にする
                Call SheetHelper.ClearColors(XtaUse1, 2, 1, Color.Navy, Color.AliceBlue, False)
                Call SheetHelper.ClearColors(XtaUse1, 3, 1, Color.Navy, Color.AliceBlue, False)

        End Select


    End Sub

    ''' <summary>
    ''' Prepares the drive in five steps, ignoring every result. It creates DkoPath and its img
    ''' folder, then copies the program's files by extension from the application folder. It then
    ''' writes dko1.lic and starts cpy2.exe from the application folder.
    ''' </summary>
    Private Sub aDko_KobCpy()
        '
        '顧客番関連の実行ファイルをＵＳＢへコピーし、
        'cpy2.exeを起動する
        '
        Dim nKnd As Integer = 0                                                                 'マスク選択
        Dim sPar2 As String = ""                                                                'パラメータ文字列（連結後）
        Dim sEND As String = ""                                                                 'サービス期間限定版を使っているか？
        Dim sFil As String = "cpy2.exe"                                                         'コピーファイル
        Dim sMsk As String = ""                                                                 'コピーファイルマスク
        '
        'コピー先のフォルダを作成する
        AppUtilities.DummyFlag = AppUtilities.b_FolMak(SheetHelpers.o1App.DkoPath, 0, "")
        ' The img folder is the one aDko_UpdImg copies image files into and out of.
        AppUtilities.DummyFlag = AppUtilities.b_FolMak(SheetHelpers.o1App.DkoPath & "img\", 0, "")
        ' Seven passes, one extension pattern each, all copied from the application folder into
        ' DkoPath.
        For nKnd = 1 To 7
            Select Case nKnd
                Case Is = 1
                    sMsk = "*.exe"
                Case Is = 2
                    sMsk = "*.dll"
                Case Is = 3
                    sMsk = "*.cst"
                Case Is = 4
                    sMsk = "*.lst"
                Case Is = 5
                    sMsk = "*.chm"
                Case Is = 6
                    sMsk = "*.mde"
                Case Is = 7
                    sMsk = "*.glo"
            End Select
            AppUtilities.DummyFlag = AppUtilities.TryCopyFilesByPattern(True, AppUtilities.q_AppPth(True), sMsk, SheetHelpers.o1App.DkoPath, 0, "")       '自アプリケーションのフォルダより指定されたファイルをコピーする
        Next

        'DKO1.lic情報反映
        sEND = AppUtilities.q_StrLft(SheetHelpers.o1App.Edition, 1, 0).ToUpper                   'line設定
        sMsk = SheetHelpers.o1App.DkoPath & "dko1.lic"                                          'DKO
        ' The license file on the drive receives that character and the nDkoUse end value, encoded
        ' by TrySaveEncoded.
        AppUtilities.DummyFlag = AppUtilities.TrySaveEncoded(sEND, SheetHelpers.o1App.nDkoUse, sMsk, 0, "")

        Try
            ' The argument string is the application path, a space, the drive letter and colon of
            ' DkoPath, then "\ usbk.exe".
            sPar2 = AppUtilities.q_AppPth(True) & " " & AppUtilities.q_StrLft(SheetHelpers.o1App.DkoPath, 2, 0) & "\ usbk.exe"
            ' A failure to start cpy2.exe is caught and ignored, and Process.Start returns without
            ' waiting for the program to finish.
            Call System.Diagnostics.Process.Start(AppUtilities.q_AppPth(True) & sFil, sPar2)       '自動処理＞コピー先フォルダ作成
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, copies every *.msx file from the NotifyDatabase folder to the drive. It
    ''' then backs up kob5x000.mdb there and replaces it with the local group-0 file.
    ''' </summary>
    Private Sub aDko_MasSet()
        '
        'マスタ／設定関連を入れているmsxファイルをＵＳＢへコピーする
        '
        Dim sDkf As String = ""     'ＤＢファイル名
        '
        '更新するか確認する
        AppUtilities.q0Msg = "マスタ／設定関連をコピーしますと、ＵＳＢメモリのマスタや設定が上書きされます。" & vbCrLf & vbCrLf &
                      "したがいまして、最初の一回のみの実行をおすすめいたします。" & vbCrLf & vbCrLf &
                      "マスタ／設定関連をＵＳＢへコピーしてよろしいですか？"
        AppUtilities.q0Ttl = "■ マスタ／設定関連をＵＳＢへコピー ■"
        ' Any answer other than 1 copies nothing.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, False) <> 1 Then Exit Sub        'はいでなければ処理を中止する

        'msxファイルをコピーする
        AppUtilities.DummyFlag = AppUtilities.TryCopyFilesByPattern(True, AppUtilities.q_AddYen(SheetHelpers.o1App.NotifyDatabase), "*.msx", SheetHelpers.o1App.DkoPath, 0, "")

        'DBをコピーする
        sDkf = SheetHelpers.o1App.DkoPath & "kob5x000.mdb"
        ' The backup result is not checked. The completion message appears only when the copy
        ' succeeds.
        AppUtilities.DummyFlag = AppUtilities.TryCopyFile(True, sDkf, sDkf & ".bkd", 0, "")       'バックアップを取る
        ' Unlike the row copies there is no retry prompt: a single failure shows a message and
        ' stops.
        If Not AppUtilities.TryCopyFile(True, AppData.q1FilA(0), sDkf, 0, "") Then   'コピーする
            AppUtilities.q0Msg = "コピーできませんでした。"
            AppUtilities.q0Ttl = "■ マスタ／設定関連をＵＳＢへコピー ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        AppUtilities.q0Msg = "コピーいたしました。"
        AppUtilities.q0Ttl = "■ マスタ／設定関連をＵＳＢへコピー ■"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

    End Sub

    ''' <summary>
    ''' Applies the shared form style, then configures XtaUse1 and GroupSheet in turn through
    ''' SheetHelper.CurrentSettings. It finishes by starting the hourly timer and sizing the form.
    ''' </summary>
    Private Sub aDko_Prp()
        '
        '       型   名   ： aDko_Prp
        '       処理概要  ： （フォーム・コントロール・変数等の）プロパティを設定する
        '       戻り値    ： なし
        '
        Dim nHei As Integer = 0                                             'スクリーンの高さ
        '
        '   フォーマットの設定を行う（共通）
        '
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '
        'プロパティ処理
        '
        'サービス利用期限を表示するシートコントロールの初期化
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        ' CurrentSettings is shared: each sheet's values must be set after aXta_IniStr and before
        ' its InitializeSheet, because the GroupSheet block below reuses the same object.
        SheetHelper.CurrentSettings.nOprMod = 12                            '参照モード
        SheetHelper.CurrentSettings.CellEditEnabled = False                         'セル内編集不可
        SheetHelper.CurrentSettings.bResizeCol = False                      '列幅調整
        SheetHelper.CurrentSettings.nScrBar = 0                             'スクロールバーなし×なし
        SheetHelper.CurrentSettings.BorderStyleIndex = 0                             '罫線スタイル
        '
        Call SheetHelper.InitializeSheet(XtaUse1)                           '初期化する
        'シートの表示カラーを設定する
        Call SheetHelper.ClearColors(XtaUse1, -1, 1, Color.Black, Color.Lavender, False)
        'サービス期間情報色
        Call SheetHelper.ClearColors(XtaUse1, 2, 1, Color.Navy, Color.AliceBlue, False)
        'サービス期間人数色
        Call SheetHelper.ClearColors(XtaUse1, 3, 1, Color.Navy, Color.AliceBlue, False)

        'グループ一覧のシートコントロールの初期化
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        'プロパティをセット
        SheetHelper.CurrentSettings.nOprMod = 11                            '更新モード
        SheetHelper.CurrentSettings.CellEditEnabled = False                         'セル内編集不可
        SheetHelper.CurrentSettings.bResizeCol = True                       '列幅調整　了承
        SheetHelper.CurrentSettings.nScrBar = 5                             '垂直バー　横はなし
        SheetHelper.CurrentSettings.BorderStyleIndex = 2                             '罫線スタイル・・・群境界線を濃色太線に
        ' One row per group, so row n holds group n, which the handlers rely on when turning a row
        ' number into a group number.
        SheetHelper.CurrentSettings.nRowS = SheetHelpers.o1Max.MaxGroups        '行数
        '
        Call SheetHelper.InitializeSheet(GroupSheet)                                         '初期化する
        Call SheetHelper.aXta_RowClr(GroupSheet, AppData.o1ClrSel1, AppData.o1ClrSel2)       'セル行カラーをセットする
        With GroupSheet
            .Dock = DockStyle.Fill                                          '自動拡大の対象とする
        End With

        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)                 'ツールチップ
        BottomLabel.Text = "ＤＢファイルの新旧で判断して上書きしますので、慎重に処理してください。"

        With RefreshTimer                                               '
            ' 3,600,000 ms is one hour.
            .Interval = 3600000                                         'サービス残期間情報はリアルタイムに計算し、表示しているシートに書き込んでいるので、タイマーインターバルは長時間（１時間）でＯＫ
            .Enabled = True                                             'タイマー起動
        End With
        'スクリーンの使用割合で高さをセットする
        Dim i As Integer = 1
        Dim nDmy As Integer = 0
        ' a_ScreenSiz is called with 1, and the code relies on nHei receiving the screen height
        ' the form is sized from.
        Call AppUtilities.a_ScreenSiz(i, nDmy, nHei)
        '
        With Me
            .MinimumSize = New Size(z2FrmMinWid, z2FrmMinHei)                           '最低幅だけ指定
            ' 95 percent of that height, so 1000 gives 950; MinimumSize still keeps the form at
            ' least 480 high.
            .Height = CInt(nHei * 0.95)
        End With
    End Sub

    ''' <summary>
    ''' Refreshes the period display, then writes one row for each group from 1 to MaxGroups. Each
    ''' row gets the group name and the last-write dates of the local and drive files. The newer
    ''' side gets a "●" in column 4 or 8, and equal dates get "－" in both.
    ''' </summary>
    Private Sub aDko_SetCon()
        '
        '   ファイルの更新日をシートに設定する
        '
        Dim bFil As Boolean = False                                         'ファイル有無
        Dim nGrp As Integer = 0                                             'カウンター
        Dim oFIn As System.IO.FileInfo                                      'ファイル情報
        Dim sFrA As String = ""                                             'ステータス　顧客番
        Dim sDkA As String = ""                                             'ステータス　ＵＳＢ
        Dim sFil As String = ""                                             'ファイル
        Dim sDkoF As String = ""                                            'ＵＳＢのファイル名
        Dim sGrp As String = ""                                             'グループ名称
        Dim sInx As String = ""                                             '３桁インデックス

        '時間計算する
        aDko_InfDsp()       'サービス期間情報を表示する
        '
        'ファイル日付をコントロールに設定する
        oFIn = Nothing
        'グリッドにセットする
        With GroupSheet
            'インデックス順に参照して表示グリッドにセットする
            For nGrp = 1 To SheetHelpers.o1Max.MaxGroups
                '各ファイルのタイムスタンプを取得する
                sInx = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)                              'グループコード
                ' Groups is indexed by the same group number as the rows.
                sGrp = SheetHelpers.Groups(nGrp).GroupName                                                   'グループ名
                sFil = AppData.q1FilA(nGrp)                                                             '「顧客番」ファイル名
                sDkoF = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"                            'ＵＳＢのファイル名
                '
                'シートセッティングをする
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(1, nGrp - 1)      'セルのポジションを設定する
                .CellText = sGrp            'グループ名称
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(2, nGrp - 1)      'セルのポジションを設定する
                ' "×" marks a missing file and "？" a date that could not be read.
                sFrA = "×"            'ステータス　ＤＢの日付

                '"顧客番"の更新日をセット
                bFil = AppUtilities.b_Dir1(sFil, bFil, 0, "") And bFil                            'ファイルを参照する
                If bFil Then
                    oFIn = My.Computer.FileSystem.GetFileInfo(sFil)
                    Try
                        With oFIn.LastWriteTime
                            ' Adding 10000 or 100 and keeping the right digits zero-pads each
                            ' part, so month 3 becomes 103 and then "03"; the fixed-width
                            ' yyyy/MM/dd text therefore compares correctly as a string below.
                            sFrA = AppUtilities.q_StrRit((.Year + 10000).ToString, 4, 0) & "/" &
                                   AppUtilities.q_StrRit((.Month + 100).ToString, 2, 0) & "/" &
                                   AppUtilities.q_StrRit((.Day + 100).ToString, 2, 0)
                        End With
                    Catch ex As Exception
                        sFrA = "？"
                    End Try
                End If
                'シートへセット
                .CellText = sFrA            '最終更新日
                'ＵＳＢの更新日をセット
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(8, nGrp - 1)
                sDkA = "×"
                bFil = AppUtilities.b_Dir1(sDkoF, bFil, 0, "") And bFil                       'ディレクトリ情報取得

                If bFil Then
                    oFIn = My.Computer.FileSystem.GetFileInfo(sDkoF)
                    Try
                        With oFIn.LastWriteTime
                            sDkA = AppUtilities.q_StrRit((.Year + 10000).ToString, 4, 0) & "/" &
                                   AppUtilities.q_StrRit((.Month + 100).ToString, 2, 0) & "/" &
                                   AppUtilities.q_StrRit((.Day + 100).ToString, 2, 0)
                        End With
                    Catch ex As Exception
                        sDkA = "？"
                    End Try
                End If
                'シートへセット
                .CellText = sDkA            '最終更新日

                ' An unreadable date leaves both marker cells untouched, so no direction can be
                ' chosen for that row.
                If sFrA = "？" Or sDkA = "？" Then      'いずれかが取得できない場合は表示なし
                Else

                    ' A missing file becomes "0000/00/00", so an existing file on the other side
                    ' always compares newer, while two missing files compare equal.
                    If sFrA = "×" Then sFrA = "0000/00/00"     '日付なし
                    If sDkA = "×" Then sDkA = "0000/00/00"     '日付なし

                    ' Only dates are compared, so files changed on the same day count as equal and
                    ' get "－".
                    If sFrA = sDkA Then     '同じとき（更新不要の場合）
                        'シートへセット
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(3, nGrp - 1)
                        .CellText = "－"
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(7, nGrp - 1)
                        .CellText = "－"
                    ElseIf sFrA < sDkA Then     'ＵＳＢがあたらしい
                        'シートへセット
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(7, nGrp - 1)      'ＵＳＢの方が新しい
                        .CellText = "●"
                    Else                    '「顧客番」の方が新しい
                        'シートへセット
                        .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(3, nGrp - 1)      '「顧客番」の方が新しい
                        .CellText = "●"
                    End If
                End If
            Next            '次のグループへ
        End With
    End Sub

    ''' <summary>
    ''' Bulk copy for every checked row: mode 1 copies to the drive, 3 copies from it, and anything
    ''' else copies toward the newer side. It counts checks, confirms, and shows a busy label and
    ''' wait cursor. It then copies row by row with the same backup and retry loop as aDko_Btn and
    ''' reports whether anything was updated.
    ''' </summary>
    Private Sub aDko_UpdAll(ByVal nKnd As Integer)
        '
        '   　「ＵＳＢへ更新」「最新に更新」「ＵＳＢから更新」ボタンクリック時
        '
        '
        'チェックがある行のＤＢファイルを更新する
        '
        Dim bFil As Boolean = False                                         'チェック有無
        Dim nCCp As Integer = 0                                             'チェック数
        Dim nCol2 As Integer = 0                                            'セル位置　カラム２
        Dim nRC1 As Integer = 0                                             'エラー時に利用
        Dim nGrp As Integer = 0                                             'グループ番号
        Dim nRow As Integer = 0                                             'セル位置　ロー
        Dim sCpy As String = ""                                             'コピー元　日付
        Dim sOK1 As String = ""                                             'エラー時に利用
        Dim sOld As String = ""                                             '元のステータス
        Dim nUpd As Integer = 0                                             '更新数
        Dim sInx As String = ""                                             'グループインデックス
        Dim sFrm As String = ""                                             'コピー元
        Dim sTo As String = ""                                              'コピー先
        '
        '実行対象があるかチェックする
        nCCp = nDko_ChkS()                                                  'チェック数を得る

        '対象チェックがなければ終了する
        If nCCp = 0 Then
            AppUtilities.q0Msg = "更新対象のチェックがありません。" & vbCrLf & vbCrLf &
                       "目的のグループでチェックを入れ、更新処理を実行してください。"
            AppUtilities.q0Ttl = "■ チェックなし ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If

        '実行の確認をする
        Select Case nKnd
            Case Is = 1
                AppUtilities.q0Msg = "更新は、ＤＢファイル個々のデータでなく、ファイルの新旧で判断しています。" & vbCrLf & vbCrLf &
                              "注意： ＤＢファイルのデータが上書きされますので、慎重に実行してください。" & vbCrLf & vbCrLf &
                              "ＵＳＢへ更新を実行してよろしいですか？"
                AppUtilities.q0Ttl = "■ ＵＳＢへ更新 ■"
            '
            Case Is = 3
                AppUtilities.q0Msg = "更新は、ＤＢファイル個々のデータでなく、ファイルの新旧で判断しています。" & vbCrLf & vbCrLf &
                              "注意： ＤＢファイルのデータが上書きされますので、慎重に実行してください。" & vbCrLf & vbCrLf &
                              "ＵＳＢから更新を実行してよろしいですか？"
                AppUtilities.q0Ttl = "■ ＵＳＢから更新 ■"
            ' Mode 2 and any other value fall here.
            Case Else
                AppUtilities.q0Msg = "更新は、ＤＢファイル個々のデータでなく、ファイルの新旧で判断しています。" & vbCrLf & vbCrLf &
                              "どちらが新しいかわかっている場合は、できる限り個別の更新を実行してください。" & vbCrLf & vbCrLf &
                              "注意： ＤＢファイルのデータが上書きされますので、慎重に実行してください。" & vbCrLf & vbCrLf &
                              "最新に更新を実行してよろしいですか？"
                AppUtilities.q0Ttl = "■ 最新に更新 ■"
        End Select

        ' Any answer other than 1 stops before the cursor or label is changed.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, False) <> 1 Then Exit Sub

        'カーソルを変更する
        Me.Cursor = Cursors.WaitCursor

        'ステータスを「実行中」に変える
        With BottomLabel
            ' The old label text is kept so every exit after this point can restore it.
            sOld = .Text                'ステータス
            .Text = "更新中です・・・"  'ステータス
            ' Refresh paints the label now, since the copying below runs on the UI thread.
            .Refresh()                  'ステータス
        End With

        '
        'チェックの入っている行をコピーする
        With GroupSheet
            'チェックを参照する
            For nRow = 1 To .MaxRows
                If SheetHelper.bXta_Get(GroupSheet, 1, nRow) Then            'チェックがある
                    bFil = True
                    Select Case nRow
                        ' A row beyond MaxGroups maps to group 0 and so to the "000" files.
                        Case 1 To SheetHelpers.o1Max.MaxGroups
                            nGrp = nRow                 'どのグループかを取得する
                        Case Else                       'マックス行数を超える行
                            nGrp = 0
                    End Select
                    sInx = AppUtilities.q_StrRit("000" & nGrp.ToString, 3, 0)      'グループコード
                    '更新ボタンで処理を判断する
                    Select Case nKnd
                        Case Is = 1  'ＵＳＢへ
                            sFrm = AppData.q1FilA(nGrp)      'コピー元
                            sTo = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"         'コピー先

                            'コピー元の日付を取得する
                            sCpy = SheetHelper.qXta_Get(GroupSheet, 3, nRow, 1, False)        '顧客番の更新日付
                            nCol2 = 9
                            ' In mode 1 a checked row is copied only if column 4 shows "●", so
                            ' rows with equal dates or a newer drive file are skipped even when
                            ' checked.
                            bFil = SheetHelper.qXta_Get(GroupSheet, 4, nRow, 1, False) = "●"

                            '画像等も更新する
                            If nGrp > 0 AndAlso bFil Then Call aDko_UpdImg(nGrp, True)
                        Case Is = 3    'ＵＳＢから
                            sFrm = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"      'コピー元
                            sTo = AppData.q1FilA(nGrp)      'コピー先

                            'コピー元の日付を取得する
                            sCpy = SheetHelper.qXta_Get(GroupSheet, 9, nRow, 1, False)        'ＵＳＢの更新日付
                            nCol2 = 3
                            ' Mode 3 likewise copies only rows whose column 8 shows "●".
                            bFil = SheetHelper.qXta_Get(GroupSheet, 8, nRow, 1, False) = "●"

                            '画像等も更新する
                            If nGrp > 0 AndAlso bFil Then Call aDko_UpdImg(nGrp, False)
                        Case Else
                            'チェックのある行は新しい方で上書きする
                            If SheetHelper.qXta_Get(GroupSheet, 4, nRow, 1, False) = "●" Then       '「顧客番」が新しい
                                'ＤＢをコピーする
                                sFrm = AppData.q1FilA(nGrp)          'コピー元
                                sTo = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"     'コピー先

                                'コピー元の日付を取得する
                                sCpy = SheetHelper.qXta_Get(GroupSheet, 3, nRow, 1, False)        '顧客番の更新日付
                                nCol2 = 9

                                '画像等も更新する
                                If nGrp > 0 Then Call aDko_UpdImg(nGrp, True)
                            ElseIf SheetHelper.qXta_Get(GroupSheet, 8, nRow, 1, False) = "●" Then   'ＵＳＢが新しい
                                'ＤＢをコピーする
                                sFrm = SheetHelpers.o1App.DkoPath & "kob5x" & sInx & ".mdb"
                                sTo = AppData.q1FilA(nGrp)          'コピー先

                                'コピー元の日付を取得する
                                sCpy = SheetHelper.qXta_Get(GroupSheet, 9, nRow, 1, False)        'ＵＳＢの更新日付
                                nCol2 = 3

                                '画像等も更新する
                                If nGrp > 0 Then Call aDko_UpdImg(nGrp, False)
                            Else
                                ' Neither side newer: the row is skipped and not counted.
                                bFil = False    'いずれも最新の場合は処理を行わない
                            End If
                    End Select
                    '
                    'ファイルのコピーを行う
                    If bFil Then
                        Do 'コピーできた時を終了条件とした繰り返し
                            AppUtilities.DummyFlag = AppUtilities.TryCopyFile(True, sTo, sTo & ".bkd", nRC1, sOK1)        'バックアップを取る
                            If AppUtilities.TryCopyFile(True, sFrm, sTo, nRC1, sOK1) Then Exit Do                        'ファイルをコピーする
                            'エラー時再試行するか確認（再試行の場合はTrue）
                            If My.Forms.RetryDialog.b_ErrRetry(nRC1, "ファイルエラー", sOK1) = False Then
                                BottomLabel.Text = sOld
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        Loop
                        ' The count of copied rows decides which closing message is shown.
                        nUpd += 1

                        'コントロール更新
                        With GroupSheet
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(3, nRow - 1)      'セルのポジションを設定する
                            .CellText = "－"                'ステータス
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(7, nRow - 1)      'セルのポジションを設定する
                            .CellText = "－"                'ステータス
                            ' nCol2 selects the destination's date cell, as in aDko_Btn.
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nCol2 - 1, nRow - 1)      'セルのポジションを設定する
                            .CellText = sCpy                'コピー先の日付
                        End With
                    End If
                End If
            Next            'チェックを次の行へ
        End With

        'ステータスを終了の状態に戻す
        With BottomLabel
            .Text = sOld                'ステータス
            .Refresh()                  'ステータス
        End With
        'カーソルを変更する
        Me.Cursor = Cursors.Default
        ' Reached when every checked row was skipped, for example when all dates were equal;
        ' checkboxes are left as they were in every case.
        If nUpd = 0 Then
            AppUtilities.q0Msg = "いずれも最新でないため、更新は行っておりません。"
            AppUtilities.q0Ttl = "■ 更新対象なし ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Exit Sub
        End If
        AppUtilities.q0Msg = "更新いたしました。"
        AppUtilities.q0Ttl = "■ 更新成功 ■"
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        Exit Sub
    End Sub

    ''' <summary>
    ''' When ChkImg1 is checked, copies one group's image files between the img folders under
    ''' NotifyDatabase and DkoPath, in the direction bToUsb gives. Files are chosen by name prefix,
    ''' with no backup and no check of the copy result.
    ''' </summary>
    Private Sub aDko_UpdImg(ByVal nGrp As Integer, ByVal bToUsb As Boolean)
        '
        '引数のグループの画像ファイルを
        'コピー元のフォルダからコピー先のフォルダへ更新する
        '
        '引数達（全体共通変数としていたが迷いの元なのでメソッド引数とする）
        Dim nINF As Integer = 0
        Dim nFil As Integer = 0                                             '情報件数
        '
        Dim sMsk As String = ""                                             'コピーファイルマスク
        Dim sIMG As String = ""                                             'イメージファイルフォルダ（コピー元）
        Dim sFIF As String = ""                                             'イメージファイルフォルダ（コピー先）
        '
        '
        'xxxxx.idz().urlz()と、xxxxx.msz()、.mszのファイルへの
        'イメージファイルをコピーする
        If Not ChkImg1.Checked Then Exit Sub
        ' True copies from the NotifyDatabase img folder to the drive, and False copies the other
        ' way.
        Select Case bToUsb
            Case Is = True          'ＵＳＢへコピーする
                sIMG = SheetHelpers.o1App.NotifyDatabase & "img\"          'コピー元
                sFIF = SheetHelpers.o1App.DkoPath & "img\"          'コピー先

            Case Else               'ＵＳＢから更新
                sIMG = SheetHelpers.o1App.DkoPath & "img\"          'コピー元
                sFIF = SheetHelpers.o1App.NotifyDatabase & "img\"          'コピー先
        End Select

        ' When RunDataOperation returns True, entries 1 to nFil of AppUtilities.LinkStringArray
        ' are used as name prefixes; an nFil of 0 copies nothing.
        If DataLoader.RunDataOperation("idz", nGrp, nFil) Then
            'コメントがあるときは、すでにSTR1,URL1,mszに連結されている
            'イメージファイルのコピー
            For nINF = 1 To nFil
                ' Each prefix plus "*.*" matches every file whose name starts with that entry.
                sMsk = AppUtilities.LinkStringArray(nINF) & "*.*"
                AppUtilities.DummyFlag = AppUtilities.TryCopyFilesByPattern(True, sIMG, sMsk, sFIF, 0, "")       'イメージファイルコピー
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counts rows, across all MaxRows, whose checkbox reads True, with bXta_Get numbering the
    ''' checkbox column as 1. aDko_UpdAll uses a zero count to stop before asking for confirmation.
    ''' </summary>
    Private Function nDko_ChkS() As Integer
        '
        ' シート上にてチェックしてある行の数を返す
        '
        Dim nCnt As Integer = 0                                             'チェック数
        Dim nRow As Integer = 0                                             'セル位置　ロー
        '
        'チェックを参照する
        With GroupSheet
            For nRow = 1 To .MaxRows
                If SheetHelper.bXta_Get(GroupSheet, 1, nRow) Then nCnt += 1       'チェックがある行を数える
            Next
        End With
        Return nCnt                                                         'チェック数を返す
    End Function

End Class
