' A form for editing a range of customer rows in an ElTabelle grid, using the grid's column layout
' and the rows held in AppData.q1AasA. On Load, aChg_Prp sets up the grid's properties, column
' formats and the form size while the grid is hidden. On Shown, aChg_SetCon copies the column
' layout from the list window's grid and fills the rows named by SheetHelpers.ChangeRange. Cell
' and key events go to SheetHelper, and these handlers and the master picker can set b2Chg.
' Saving, whether from the button or on close, calls bChg_Sve, which writes the grid back into
' q1AasA, saves it and clears b2Chg.
Imports GrapeCity.Win.ElTabelleSheet

Public Class ListEditForm

#Region "定数定義"
    '==========================================================================================
    '   定数定義
    '==========================================================================================
    Private Const z2FrmTtl As String = "一覧変更"        'フォームタイトル
#End Region

#Region "フォームレベル変数定義"
    '==========================================================================================
    '   フォームレベル変数定義
    '==========================================================================================
    Dim b2Chg As Boolean = False
#End Region

#Region "フォームイベント"
    '******************************************************************************************
    '''　<summary>
    '''     フォーム閉じるイベント処理 </summary>
    '''
    '''  <remarks></remarks>
    '******************************************************************************************
    Private Sub chg1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A result of -1 means save first, and the close is cancelled if the save fails. A result
        ' of 0 cancels the close. Any other result lets the form close without saving.
        Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
            Case -1 : If Not bChg_Sve() Then e.Cancel = True : Exit Sub      '送信
            Case 0 : e.Cancel = True : Exit Sub                               'キャンセル
        End Select

        ' Cleared only on the paths that let the form close, so the next showing of this form
        ' instance does not start out flagged as changed.
        b2Chg = False
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    ロード処理</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub chg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid stays hidden while aChg_Prp reformats it. Chg1_Shown makes it visible only
        ' after aChg_SetCon has filled it.
        DataSheet.Visible = False     '一覧非表示
        AppUtilities.a_FrmHid(Me)          'フォーム非表示（メモリー上に体裁を整える）
        aChg_Prp()                  'プロパティ設定
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    フォーム表示処理</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub chg1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        '変更前の内容を表示
        aChg_SetCon()


        '表示
        With DataSheet
            ' Puts the cursor on column 3, row 1, the first column that aChg_SetCon fills. Columns
            ' 1 and 2 are not loaded.
            SheetHelper.MoveActive(DataSheet, 3, 1)              'アクティブセル移動
            .Visible = True
            .Focus()
        End With

        AppUtilities.a_FrmCtr(Me, False)                                      'フォーム中央配置
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

#End Region

#Region "画面コントロールイベント"
    '==========================================================================================
    '   画面コントロール関連プロシージャ
    '==========================================================================================
    '******************************************************************************************
    '''<summary>
    '''    「閉じる」ボタンクリック時処理</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()      'フォームを閉じる
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    ヘルプボタンクリック時処理</summary>
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub BtnHlp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        SheetHelpers.ShowHelpTopic(Me, "chg1")
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    「変更を保存」ボタンクリック時処理</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub BtnSve1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
        ' The form stays open after this save. The save result is kept only in
        ' AppUtilities.DummyFlag.
        AppUtilities.DummyFlag = bChg_Sve()                          '変更を保存
    End Sub
#End Region

#Region "一覧コントロールイベント"
    '==========================================================================================
    '   画面コントロール関連プロシージャ
    '==========================================================================================
    '******************************************************************************************
    '''<summary>
    '''    一覧離脱イベント</summary>
    '''
    '''<remarks>一覧に入力を行った後セルの離脱が完了した後に発生する。</remarks>
    '******************************************************************************************
    Private Sub XtaAas1_LeaveCell(ByVal sender As System.Object, ByVal e As LeaveCellEventArgs) Handles DataSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(DataSheet)
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    一覧通知イベント</summary>
    '''
    '''<remarks>[Enter] キーが押されると、一覧はNotificationイベントを発生し、フォーカスは次のフィールドまたは行に移動します</remarks>
    '******************************************************************************************
    Private Sub XtaAas1_CellNotify(ByVal sender As System.Object, ByVal e As CellNotifyEventArgs) Handles DataSheet.CellNotify
        Dim bDat As Boolean = False         '行データ保存フラグ
        Dim bTtl As Boolean = False         'タイトル表示フラグ
        Dim bMas As Boolean = False         'マスタ表示フラグ

        '一覧通知イベント処理
        SheetHelper.OnCellNotify(DataSheet, e, 2, b2Chg, bDat, bMas)

        If bMas Then aChg_MasCll(e)
    End Sub

    '**********************************************************************************
    '''<summary>
    '''     一覧列幅変更イベント処理
    '''</summary>
    '**********************************************************************************
    Private Sub XtaAas1_ColumnWidthChanged(ByVal sender As Object, ByVal e As ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(DataSheet)
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    一覧 GotFocus イベント</summary>
    '''
    '''<remarks>
    '''    一覧が最初にフォーカスを受け取ると、一覧は GotFocus イベントを発生します。</remarks>
    '******************************************************************************************
    Private Sub XtaAas1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSheet.GotFocus
        SheetHelper.OnGotFocus(DataSheet)
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    キーダウンイベント</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub XtaAas1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown
        Dim bTtl As Boolean = False         'タイトル表示フラグ
        Dim bTabMov As Boolean = False      'タブセルでの移動フラグ設定

        'キーダウン処理
        SheetHelper.aXta_KeyDwn(DataSheet, e, 11, bTtl, bTabMov)
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    キープレスイベント</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub XtaAas1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress
        Dim bRet As Boolean = False        'キーコード廃棄フラグ

        'キープレス処理
        SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    キーアップイベント</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub XtaAas1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp
        SheetHelper.aXta_KeyUpp(DataSheet, e)
    End Sub
#End Region

#Region "変更内容の設定"
    '******************************************************************************************
    '''<summary>
    '''    セルの設定</summary>
    '''
    '''<param name="e">           (INP)クリックセルの情報</param>
    '''<remarks>区分項目のセルクリック時にマスタを表示する場合使用する</remarks>
    '******************************************************************************************
    Private Sub aChg_MasCll(ByVal e As CellNotifyEventArgs)
        Dim nCol As Integer = 0                 'カラム
        Dim nRow As Integer = 0                 '行
        '
        Dim ClickedPosition = e.Position

        '列、行設定
        nCol = ClickedPosition.Column + 1
        nRow = ClickedPosition.Row + 1

        ' Lets the grid finish its pending processing before the master dialog takes over.
        Call SheetHelper.aXta_DoEvents(DataSheet)

        ' MasterPrice is set to 1 just before the master dialog opens. The dialog also receives
        ' the cell's current text.
        DataLoader.MasterData.MasterPrice = 1
        Call SheetHelpers.aZzc_Mas("chg", nCol, nRow, SheetHelper.qXta_Get(DataSheet, nCol, nRow, 1, False))            'マスタ表示

        '選択値をセルに設定
        If DataLoader.MasterData.MasterEntry Then
            Call SheetHelper.aXta_SetTxt(DataSheet, nCol, nRow, DataLoader.MasterData.MasterSelection, 1)
            b2Chg = True
        End If

    End Sub

    '==========================================================================================
    '   顧客基本データ変更前の属性を設定する
    '==========================================================================================

    '******************************************************************************************
    '''<summary>
    '''    プロパティの設定</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub aChg_Prp()
        Dim nCol As Integer = 0             'カラム
        Dim nRow As Integer = 0             '行
        '
        Dim nScrWid As Integer = 0          '画面幅
        Dim nScrHgt As Integer = 0          '画面高さ

        'フォームスタイル設定
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '文字色設定
        Call SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))

        'プロパティ設定
        With SheetHelper.CurrentSettings
            .nOprMod = 11                                           'モードは選択モード
            .CellEditEnabled = False                                        '直接編集不可
            .bResizeCol = True                                      '列サイズ可変
            .nScrBar = 5                                            '垂直スクロールバー表示
            .BorderStyleIndex = 2                                            '点線
            ' One grid row for each data row in the change range, counting both ends. For example,
            ' rows 10 to 19 give 10 rows.
            .nRowS = SheetHelpers.ChangeRange.nRowEnd - SheetHelpers.ChangeRange.nRowStt + 1            '行数設定
            .CellBackColorMode = -1                                        'セル背景色（フィールドが不使用で背景色が塗れない為）
        End With

        Call SheetHelper.InitializeSheet(DataSheet)                                      'プロパティ設定
        ' nCol is incremented before each use. The first loop therefore formats text columns 3 to
        ' 38, using IME setting nRow = 1 to 36, and the second loop formats date columns 39 to 50.
        nCol = 2
        '
        For nRow = 1 To 36
            nCol = nCol + 1
            Call SheetHelper.aXta_FmtTxt(DataSheet, nCol, -1, SheetHelpers.HeaderState.ImeEnabled(nRow), 60, False)
        Next nRow

        For nRow = 1 To 12
            nCol = nCol + 1
            Call SheetHelper.FormatDateCells(DataSheet, nCol, -1, True, False, False)
        Next nRow

        '顧客データ入力欄カラー
        Call SheetHelper.aXta_RowClr(DataSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)             '変更可能色
        Call SheetHelpers.aZzc_AasFixCol(DataSheet)                                'AAS社員番号で変更不要な列を決定

        With DataSheet
            '非表示にする列
            .Columns(1 - 1).Hidden = True
            For nCol = 75 To 86
                .Columns(nCol - 1).Hidden = True
            Next nCol
            .Dock = DockStyle.Fill
        End With

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        BottomLabel.Text = "一覧表形式で、「基本入力」顧客データを変更できます。"

        Call AppUtilities.a_ScreenSiz(1, nScrWid, nScrHgt)               '画面サイズを取得

        'フォーム幅
        With Me
            ' The form takes 95% of the screen size returned by a_ScreenSiz, but never less than
            ' 910×600. For example, a 1920-wide screen gives a Width of 1824.
            .MinimumSize = New Size(910, 600)
            .Width = nScrWid * (95 / 100)
            .Height = nScrHgt * (95 / 100)
        End With

    End Sub

    '******************************************************************************************
    '''<summary>
    '''    現在値を表示</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub aChg_SetCon()
        ' The arrays are indexed by one-based column number. Bound 75 covers the highest index
        ' used here, which is 74.
        Dim bHid(75) As Boolean         '非表示（退避用）
        Dim nWid(75) As Integer         '幅（退避用）
        Dim sCap(75) As String          '項目名（退避用）
        Dim nCol As Integer = 0         'カラム
        Dim nRow As Integer = 0         '行
        Dim nRowCnt As Integer = 0 '行
        '
        With DialogLauncher.ListWindow.GridSheet

            '列情報を退避
            For nCol = 3 To 74
                bHid(nCol) = .Columns(nCol - 1).Hidden          '非表示
                nWid(nCol) = .Columns(nCol - 1).Width           '幅
                sCap(nCol) = .ColumnHeaders(nCol - 1).Caption   '項目名
            Next nCol
        End With

        '現在表示する列情報を設定
        With DataSheet
            For nCol = 3 To 74
                .Columns(nCol - 1).Hidden = bHid(nCol)          '非表示
                .Columns(nCol - 1).Width = nWid(nCol)           '幅
                .ColumnHeaders(nCol - 1).Caption = sCap(nCol)   '項目名
            Next nCol

            'その他     
            For nRow = SheetHelpers.ChangeRange.nRowStt To SheetHelpers.ChangeRange.nRowEnd
                nRowCnt = nRowCnt + 1
                '
                For nCol = 3 To 86
                    .CellPosition = New Position(nCol - 1, nRowCnt - 1) '行、列番号をセット
                    .CellText = AppData.q1AasA(nCol, nRow)
                Next nCol
            Next nRow
        End With
        ' Runs after all cells are filled, so it formats the header against the values just
        ' loaded.
        Call SheetHelpers.aZzc_HedFmtAasNum(DataSheet, SheetHelpers.HeaderState.bNumZero, True)   'aas社員番号
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    データを設定（画面メモリー）</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Sub aChg_SetDat()
        Dim nCol As Integer = 0             'カラム
        Dim nRow As Integer = 0             '行
        Dim nRowCnt As Integer = 0          '行
        '
        Dim sMemDte As String = AppUtilities.FormatDate(-1, False, 11)   '登録日付（年月日時分秒付)

        With DataSheet
            ' Starts one before nRowStt because the counter is incremented before use. Grid row n
            ' therefore maps to data row nRowStt - 1 + n, the inverse of the mapping in
            ' aChg_SetCon.
            nRowCnt = SheetHelpers.ChangeRange.nRowStt - 1
            '
            For nRow = 1 To DataSheet.MaxRows
                nRowCnt = nRowCnt + 1
                For nCol = 3 To 86
                    .CellPosition = New Position(nCol - 1, nRow - 1) '行、列番号をセット
                    AppData.q1AasA(nCol, nRowCnt) = .CellText
                Next nCol

                '更新日時

                AppData.q1AasA(83, nRowCnt) = sMemDte                      '更新日時

            Next nRow
        End With

    End Sub

    '******************************************************************************************
    '''<summary>
    '''    データ保存処理</summary>
    '''
    '''<remarks></remarks>
    '******************************************************************************************
    Private Function bChg_Sve() As Boolean

        bChg_Sve = False

        '画面メモリー「q1AasA」を変更
        Call aChg_SetDat()

        If Not DataLoader.SaveData("chg", "", "") Then Exit Function          'データを保存

        SheetHelpers.ChangeRange.Entered = True
        '
        b2Chg = False
        ' The confirmation message appears only when the DiaFinishChecked setting is on. It does
        ' not affect the return value.
        If DataLoader.LocalSettings.DiaFinishChecked Then
            AppUtilities.q0Msg = "保存しました。"
            AppUtilities.q0Ttl = "■ 一覧変更ファイル保存 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If

        Return True
    End Function
#End Region

End Class
