' Shows one deposit record, taken from the active row of the list window's grid, in DataSheet,
' followed by one row per year from 2016 to the current year. Load counts the years and styles the
' sheet through aCst_Prp, which uses that count to set the last processed row. Shown then fills
' the sheet through bCst_SetCon and closes the form when it returns False. bCst_SetCon copies item
' cells down column 0, labels the year rows, passes the source row's last cell to
' DataLoader.ProcessClipboard and spreads the TAB-separated result down the year rows.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports Deposits.DialogLauncher
Imports Deposits.SheetHelper
Imports Deposits.SheetHelpers
Imports Deposits.AppUtilities
Imports Deposits.AppData

Public Class DepositSheetForm

    Private Const z2FrmTtl As String = "入金情報"       'フォーム名定数
    ''' <summary>
    ''' 1-based sheet row where the yearly rows begin; rows above it hold the single-record items.
    ''' </summary>
    Private Const z2RowMrk As Integer = 11              '開始行定数
    ''' <summary>
    ''' Year shown on row z2RowMrk; each following row adds one year.
    ''' </summary>
    Private Const z2SttMrk As Integer = 2016            '開示年定数
    Private nMrkS As Integer = 0                        '行数

    '******************************************************************************
    '　機能：初期処理
    '　引数：（IN) sender：呼出し元オブジェクト
    '　　　：（IN)    e：イベントデータ
    '******************************************************************************
    Private Sub z163_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' Counts the years inclusively: in 2024, 2024 - 2016 + 1 = 9 rows. This must run before
        ' aCst_Prp, which derives the last row from it.
        nMrkS = Now.Year - z2SttMrk + 1                     '行数 = 当年 - 開示年度 + 1   '(17)
        ' The sheet stays hidden until bCst_SetCon succeeds in Shown.
        DataSheet.Visible = False                           '表示指定
        a_FrmHid(Me)                                        '初期処理中

        aCst_Prp()                                          'オブジェクト色プロパティセット
    End Sub

    '******************************************************************************
    '　機能：ロード後再描画後表示処理
    '　引数：（IN) sender：呼出し元オブジェクト
    '　　　：（IN)    e：イベントデータ
    '******************************************************************************
    Private Sub z163_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' A False result, from a cancelled ProcessClipboard call or a row data error, closes the
        ' form before the sheet is ever made visible.
        If bCst_SetCon() = False Then                       'コントロールデータセット
            Me.Close()                                      '中止の場合は閉じる
        Else
            DataSheet.Visible = True
            a_FrmCtr(Me, False)                             '画面中央/最前面表示/初期処理終了
        End If
        ' This runs on both branches, including after Close.
        aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    '******************************************************************************
    '      関数名：BtnClo1_Click
    '      機能　：閉じるボタンクリック
    '******************************************************************************
    Private Sub BtnClo1_Click(sender As System.Object, e As System.EventArgs) Handles BtnClo1.Click

        Me.Close()                                      'この画面を終了する

    End Sub

    '******************************************************************************
    '      関数名：aCst_Prp
    '        機能：オブジェクト色プロパティセット
    '        返送：なし
    '     　備考：
    '******************************************************************************
    Private Sub aCst_Prp()

        Dim nRow As Integer = 0


        '-- コントロールオブジェクト初期設定 --

        'フォーム/コントロールの色・スタイルをセット
        ApplyFormStyle(Me, SheetContainer, True, z2FrmTtl)

        '共通の初期設定セット(スプレッド共通)
        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))

        'スプレッド個別の初期設定
        CurrentSettings.nOprMod = 12                                'データモード
        CurrentSettings.CellEditEnabled = False                             'セル矩形処理
        CurrentSettings.bResizeCol = False                          'ロード後スコープサイズ変更
        CurrentSettings.nScrBar = 5                                 'スクロールバー表示
        CurrentSettings.BorderStyleIndex = 2                                 '罫線処理
        ' With 9 years, 11 + 9 - 1 = 19, so rows 11 to 19 hold 2016 to 2024.
        CurrentSettings.nRowS = z2RowMrk + nMrkS - 1                '処理行最終

        '初期化して色・スタイルをセット
        InitializeSheet(DataSheet)

        '個別オブジェクトの色・スタイルをセット
        With DataSheet

            ' The first nine rows stay fixed while the year rows scroll.
            .FreezeRows = 9                           'ウインドウ枠の固定
            For nRow = 3 To 10
                '                   /* 項目寸法に変更あり */
                Select Case nRow
                    Case 3, 4, 5, 7, 10
                        ' nRow is 1-based, so index nRow - 1 is hidden; among rows 3 to 10 only 6,
                        ' 8 and 9 stay visible.
                        .Rows(nRow - 1).Hidden = True           '行の非表示
                    Case Else
                        '非表示項目以外の行は何もしない
                End Select
            Next

        End With
    End Sub

    '******************************************************************************
    '      関数名：bCst_SetCon
    '        機能：コントロールデータセット
    '        返送：True  = 正常終了
    '     　備考：
    '******************************************************************************
    Private Function bCst_SetCon() As Boolean

        Dim bSet As Boolean = False             '処理
        Dim nItm As Integer = 0                 '項目
        Dim nCol As Integer = 0                 '列
        Dim nRow As Integer = 0                 '行
        Dim nRowL As Integer = 0                '最下行
        Dim nCnt As Integer = 0                 '件数
        Dim sVal As String = ""                 '情報入力値
        Dim sDat As String = ""                 '取得データ

        ' Filled at indexes 1 to 9 by the loop below and read at 1 to 10 when copied to DataSheet.
        Dim vItmAry(11) As String               '項目データ配列
        Dim vRowAry(0) As String                '対象行データ配列

        ' The active row of this grid decides which record the form shows.
        With DialogLauncher.ListWindow.GridSheet    '請求書入力のシート

            '明細行の位置を取得
            nRow = .ActivePosition.Row + 1      '明細行セット(1オリジン)

            bSet = True

            '値の取得
            For nCol = 1 To 10                  '非表示項目以外
                ' Maps display item nCol to a 1-based source column: items 1 to 3 read columns 3
                ' to 5, and items 4 to 9 read columns 51 to 56.
                Select Case nCol
                    '                   /* 項目寸法に変更あり */
                    Case 1
                        nItm = 3 'yyyy    'セット項目定数
                    Case 2
                        nItm = 4 'mm
                    Case 3
                        nItm = 5 'dd
                    Case 4
                        nItm = 51 'gokei
                    Case 5
                        nItm = 52 'A 商品名　   
                    Case 6
                        nItm = 53 'B 単価　
                    Case 7
                        nItm = 54 'C 数量　   
                    Case 8
                        nItm = 55 'D消費税率　　
                    Case 9
                        nItm = 56 'C消費税額　
                    Case Else
                        ' Only item 10 reaches here. Since it is the last pass, no other read is
                        ' skipped, and vItmAry(10) stays Nothing.
                        bSet = False                            'セット中止
                End Select
                If bSet = True Then
                    ' Position takes the column first, then the row, both 0-based: item 51 on
                    ' active row 5 becomes Position(50, 4).
                    .CellPosition = New Position(nItm - 1, nRow - 1)        'セルCDセット
                    vItmAry(nCol) = .CellText                               '値を保存
                End If
            Next nCol

            ' The text of the row's last column becomes sDat, the input passed to ProcessClipboard
            ' below.
            .CellPosition = New Position(.MaxColumns - 1, nRow - 1)     '備考欄となる項目位置指定
            sDat = .CellText                                            '備考欄となる項目を取得
        End With

        '表示内容をセット
        With DataSheet

            ' MaxRows bounds both the header loop and the copy loop, so rows past it are never
            ' written.
            nRowL = .MaxRows                                'データおよび空行最大を取得

            '   入金額…を表示
            For nItm = 1 To 10                              '項目数分繰り返し
                ' Item n goes to column 0, row index n - 1, so rows 1 to 10 hold the record; some
                ' of them were hidden in aCst_Prp.
                .CellPosition = New Position(0, nItm - 1)
                .CellText() = vItmAry(nItm)                 '項目データ
            Next nItm

            '行ヘッダに年を入力
            nCol = 0
            For nRow = z2RowMrk To nRowL
                ' Row 11 gets 2016年 and row 13 gets 2018年, counting on up to MaxRows even if that
                ' passes the current year.
                .RowHeaders(nRow - 1).Caption = (z2SttMrk + nCol).ToString & "年"
                nCol = nCol + 1
            Next nRow
        End With

        'データ取得/データ配列作成（請求書から）
        If DataLoader.ProcessClipboard(21,                          '情報処理モード
                                       Nothing, 0,                  '情報有りシートとモード
                                       sDat,                        '情報入力ＣＤ
                                       sVal) = False Then Exit Function  '中止指定の時は終了

        ' nCnt is the row count, or -1 on error. Entries 1 through nCnt of vRowAry are read. The
        ' marks are kept as one TAB-separated line (one cell per year), so each TAB starts a row.
        a_ClpAryRow(Replace(sVal, vbTab, vbCrLf), nCnt, vRowAry)            '行データをコピー、件数セット

        '行データを取得できないときは、フォームを閉じる
        If nCnt = -1 Then                       'データ取得でエラーがあった時
            ' A cancelled ProcessClipboard call exits above without setting the result, and this
            ' path does the same. Both leave bCst_SetCon False, so Shown closes the form.
            AppUtilities.q0Msg = "データ取得で エラーがありました。"
            AppUtilities.q0Ttl = "■ エラー ■"
            AppUtilities.DummyCount = n_MsgBox(4, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        Else
            With DataSheet
                '対象行ごとに
                For nCol = 1 To nCnt
                    ' Entry 1 goes to row 11 (2016) and entry 3 to row 13 (2018).
                    nRow = z2RowMrk + nCol - 1                  '表示行
                    ' Entries beyond MaxRows are dropped.
                    If nRow > nRowL Then Exit For               '空行なしの時は終了
                    '項目ごとにセル指定・セット
                    .CellPosition = New Position(0, nRow - 1)   '表示位置
                    .CellText() = vRowAry(nCol)                 '値をコピー
                Next nCol
            End With

            ' A count of 0 copies nothing yet still returns True, so the sheet is shown.
            bCst_SetCon = True
        End If
    End Function

End Class
