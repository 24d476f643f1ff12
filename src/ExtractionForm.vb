' Shows, in a virtual-mode grid, only those rows of the main list whose first array column equals
' the stored search result, and lets the user copy, export, mail, print or preview that subset.
' When the form is shown, aScf_SetCon copies the column layout from the list window's grid, packs
' the matching rows of q1AasA into q2AasA and sets n1ScfS to their count.
' DataSheet_CellValueNeeded then serves every cell straight from q2AasA. Export, mail and print
' read q2AasA again, so they work on exactly the rows on screen. Load finishes the grid setup
' before Shown fills the data, and the grid stays hidden until that fill is done.
Imports System.Text
Imports System.IO
Imports Deposits.SheetHelper

Public Class ExtractionForm

    '固有値 *****************************************************

    Private Const z2FrmTtl As String = "条件抽出"
    ''' <summary>
    ''' Display data indexed (column, row), both starting at 1; array column c feeds sheet column
    ''' c-1 and array row r feeds sheet row r-1. Columns 3 to 86 hold item data, columns 1 and 2 are
    ''' left empty by aScf_SetCon, and the rows are only the matched rows, packed from 1 upward.
    ''' </summary>
    Private q2AasA(,) As String                                     'リスト（表示データ）

    ' フォーム *************************************************
    Private Sub ExtractionForm_Load _
 (ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles MyBase.Load

        ' Kept hidden until aScf_SetCon has filled q2AasA in the Shown handler, so the grid is not
        ' displayed before its data exists.
        DataSheet.Visible = False                                        'AAS

        a_FrmHid(Me)                                                     'フォーム隠し

        aScf_Prp()                                                       'プロパティ初期設定

        aScf_Edi()                                                       '編集モード開始

        ' Set last, after aScf_Prp has run InitializeSheet and formatted the sheet; from here on
        ' cell values are supplied through DataSheet_CellValueNeeded from q2AasA.
        DataSheet.VirtualMode = True                                     'ソート抑止

    End Sub

    Private Sub ExtractionForm_Shown _
 (ByVal sender As Object, ByVal e As System.EventArgs) _
 Handles MyBase.Shown

        ' Must run before the sheet is made visible, because it sizes q2AasA and sets MaxRows,
        ' which the value requests depend on.
        aScf_SetCon()                                                    '条件セット

        With DataSheet                                                   'AAS 
            .Visible = True                                              '表示
            .Focus()                                                     'フォーカスセット
        End With

        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")          'メッセージ

        a_FrmCtr(Me, False)                                              'フォーム中央
    End Sub

    ' ボタン ***************************************************
    Private Sub BtnClo1_Click _
 (ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles BtnClo1.Click                                                   '閉じる

        Me.Close()

    End Sub
    Private Sub CopyButton_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles CopyButton.Click                                              'コピー

        ' Passes the current row count, which after aScf_SetCon equals the number of matched rows;
        ' the returned flag is stored but not checked here.
        AppUtilities.DummyFlag = SheetHelpers.CopyConditionalRows(DataSheet.MaxRows) '条件検索コピー

    End Sub
    Private Sub HelpButton_Click _
 (ByVal sender As Object, ByVal e As System.EventArgs _
 ) Handles HelpButton.Click

        SheetHelpers.ShowHelpTopic(Me, "scf1")                            'HTMLヘルプ

    End Sub

    Private Sub MailButton_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MailButton.Click                                              '独自メーラー

        aScf_Mlx()                                                        '独自メーラ

    End Sub
    Private Sub BtnOut1_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnOut1.Click                                                '出力（エクスポート）

        aScf_Exp()                                                       '出力

    End Sub

    Private Sub BtnPrn1_Click _
 (ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles BtnPrn1.Click                                                  '印刷

        ' 11 selects printing and 12 selects preview; aScf_PrnPrv stores the value as FlowKind.
        aScf_PrnPrv(11)                                               'プリント&プレビュー

    End Sub
    Private Sub PreviewButton_Click _
        (ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PreviewButton.Click                                           'プレビュー

        aScf_PrnPrv(12)                                               'プリント&プレビュー

    End Sub

    ' AAS ******************************************************
    Private Sub DataSheet_CellNotify _
 (ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs _
 ) Handles DataSheet.CellNotify

        Dim b1Rrw As Boolean                                            '行際描画

        Dim b1CtlCwd As Boolean                                         '列幅調整
        Dim b1CtlRht As Boolean                                         '行高調整

        ' Mode 1 and three flags are handed to the shared cell handler; the flags are locals and
        ' their values are not read after the call.
        OnCellNotify(DataSheet, e, 1, b1Rrw, b1CtlCwd, b1CtlRht)        'AAS セル反応

    End Sub
    Private Sub DataSheet_CellValueNeeded _
 (ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellValueEventArgs _
 ) Handles DataSheet.CellValueNeeded

        Dim r2Tmp As String = ""                                         'テンポラリ
        Dim e1Rcd As System.Exception                                    '例外
        Dim p1Xta As GrapeCity.Win.ElTabelleSheet.Position

        ' A failure, such as an index beyond the array bounds, is swallowed, so e.Value is simply
        ' left unassigned for that request instead of raising an error.
        Try
            p1Xta = e.Position

            ' The grid's Position is 0-based and the array is 1-based, so each index is shifted by
            ' one: sheet cell (column 0, row 0) reads q2AasA(1, 1), and sheet column 84 of row 5
            ' reads q2AasA(85, 6).
            r2Tmp = q2AasA(p1Xta.Column + 1, p1Xta.Row + 1)
            e.Value = r2Tmp

        Catch e1Rcd

        End Try
    End Sub
    Private Sub DataSheet_ColumnWidthChanged _
 (ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs _
 ) Handles DataSheet.ColumnWidthChanged                                  '列幅変更 [23/11/06]

        aXta_ColWid(DataSheet)                                          'AAS 列幅

    End Sub
    Private Sub DataSheet_GotFocus _
 (ByVal sender As Object, ByVal e As System.EventArgs _
 ) Handles DataSheet.GotFocus

        SheetHelper.OnGotFocus(DataSheet)                                           'AAS 得フォ

    End Sub
    Private Sub DataSheet_KeyDown _
 (ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs _
 ) Handles DataSheet.KeyDown

        Dim b1CtlCwd As Boolean                                         '列幅調整
        Dim b1CtlRht As Boolean                                         '行高調整

        ' The value 12 is the same number set as nOprMod in aScf_Prp; the two adjustment flags are
        ' locals that are not read afterwards.
        aXta_KeyDwn(DataSheet, e, 12, b1CtlCwd, b1CtlRht)               'AAS キーダウン

    End Sub

    Private Sub DataSheet_KeyPress _
 (ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs _
 ) Handles DataSheet.KeyPress

        Dim h1Kyw As Boolean                                            '半角固定

        aXta_KeyPrs(e, h1Kyw)                                           'AAS キープレス

    End Sub
    Private Sub DataSheet_KeyUp _
 (ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs _
 ) Handles DataSheet.KeyUp

        aXta_KeyUpp(DataSheet, e)                                       'AAS キーアップ

    End Sub
    Private Sub DataSheet_LeaveCell _
 (ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs _
 ) Handles DataSheet.LeaveCell

        aXta_LeaveCel(DataSheet)                                        'AAS 離れフォ

    End Sub

    Private Sub aScf_Edi()
        ' The mail button is shown only when the shared feature setting enables mail.
        MailButton.Visible = SheetHelpers.Features.MailEnabled
    End Sub
    ' 動的メソッド *********************************************★


    Private Sub aScf_Exp()                                           '出力（エクスポート）

        ' Export runs in stages: the I/O dialog sets the row range, the selected items become a
        ' 72-slot flag table, every row in range is rendered into one StringBuilder, and only then
        ' is the whole text written to LocalSettings.FileDio. This flag is set when a selection
        ' list comes back with count -1, and that path goes to ExpEnd without any message.
        Dim h1DatNon As Boolean = False                                 'データなし
        ' Slots 1 to 36 hold the top-item selections and slots 37 to 72 the sub-item selections,
        ' so slot k decides array column k+2; slots 0 and 73 are never set.
        Dim b1PosChk() As Boolean                                       '項目チェック

        Dim b1RcdFst As Boolean = False                                 'レコードの最初の項目
        Dim b1OutFst As Boolean = False                                 'ヘッダ出力
        Dim b1OutCan As Boolean = False                                 '出力可否

        ' Export proceeds only when the number of selected slots differs from this zero.
        Const e1CtlNum As Integer = 0                                   '制御数

        Dim n1ExpCtl As Integer = 0                                     '出力（エクスポート）制御
        Dim n1DioCol As Integer = 0                                     '列数
        Dim n1ChkCol As Integer = 0                                     '項目数（トップ項目）
        Dim n1ChkSub As Integer = 0                                     '項目数（サブ項目）
        Dim n1AasRow As Integer = 0                                     '行数
        Dim n1ChkIdx As Integer = 0                                     '項目位置

        Dim z1Out As StringBuilder                                      '動的文字列
        Dim r1Rcd As String = ""                                        'レコード
        Dim r2ExpChk1(), r2ExpChk2() As String                          'クリップボード
        Dim r2Hed As String = ""                                        'ヘッダ
        Dim r2HedTop As String = ""                                     'ヘッダトップ
        Dim r2Mrk1 As String = ""                                       '項目区切り（文字区切りデータ用）
        Dim r2Mrk2 As String = ""                                       'データ区切り
        Dim r2Today As String = ""                                      '本日表題
        Dim r2Dat As String = ""                                        'データ

        ReDim b1PosChk(73), r2ExpChk1(0), r2ExpChk2(0)                  '初期

        SheetHelpers.ResetDialogState()                                 '入出力初期

        ' nRowEnd is preset to this sheet's row count, so the range offered ends at the last
        ' matched row; nRowStt is whatever the dialog leaves in DialogState.
        SheetHelpers.DialogState.Kind = 72                              '種別＝72（その他）※項目整理
        SheetHelpers.DialogState.nRowEnd = DataSheet.MaxRows            '行最後数＝AAS 行最大数

        DialogLauncher.RunCommand("dio1", "")                           '入出力実行

        ' Nothing has been changed yet when the dialog reports no entry, so returning here needs
        ' no cleanup.
        If SheetHelpers.DialogState.Entered = False Then
            Return
        End If

        With BottomLabel                                                'メッセージ
            ' The current status text is kept so ExpEnd can put it back on every exit path past
            ' this point.
            r2Today = .Text
            .Text = "現在、出力（エクスポート）処理中です…"
        End With

        With Me
            .Cursor = Cursors.WaitCursor                                'Cursor
            .Refresh()
        End With

        '---------------------------------------------------------------------------------------------------- 項目整理

        Select Case DataLoader.LocalSettings.MarkFieldComboIndex                 '項目区切り
            ' Field separator from the saved combo index: 2 comma, 3 semicolon, 4 ASCII space, 5
            ' full-width space; any other index, including 0 or 1, gives a tab.
            Case 2                                                      ', 区切り
                r2Mrk1 = ","
            Case 3                                                      '; 区切り
                r2Mrk1 = ";"
            Case 4                                                      '空白文字区切り
                r2Mrk1 = " "
            Case 5                                                      '全角空白区切り
                r2Mrk1 = "　"
            Case Else                                                   'タブ区切り
                r2Mrk1 = vbTab.ToString()
        End Select
        Select Case DataLoader.LocalSettings.MarkDataComboIndex                 'データ区切り
            ' Quote mark wrapped around each value and header field: 2 double quote, 3 single
            ' quote, otherwise none.
            Case 2                                                      '" 区切り
                r2Mrk2 = """"
            Case 3                                                      '' 区切り
                r2Mrk2 = "'"
            Case Else
                r2Mrk2 = ""
        End Select

        ' クリップボード（出力項目）をAAS列位置で書き込み（配列 → 配列）
        AppUtilities.a_ClpAryRow(DataLoader.LocalSettings.qClpExpChk1, n1ChkCol, r2ExpChk1)
        ' Each saved selection list becomes an array plus a count; the checks below treat a count
        ' of -1 as no selected items.
        AppUtilities.a_ClpAryRow(DataLoader.LocalSettings.qClpExpChk2, n1ChkSub, r2ExpChk2)

        ' Every slot starts False; only entries actually read from the two lists can turn one on.
        For n1ChkIdx = 1 To 72
            b1PosChk(n1ChkIdx) = False
        Next

        '---------------------------------------------------------------------------------------------------- トップ項目

        Select Case n1ChkCol                                            '選択項目数
            ' A count of -1 means no top items, which ends the export through ExpEnd with no file
            ' written and no message.
            Case -1                                                     '0
                h1DatNon = True
                GoTo ExpEnd
            ' At most 36 top items fit, since slots 37 onward belong to the sub items; a count of
            ' 40 is cut to 36 and the extra entries are ignored.
            Case Is > 36                                                'エラーチェック
                n1ChkCol = 36
        End Select

        For n1ChkIdx = 1 To n1ChkCol                                    '項目毎
            ' Top entry n becomes slot n, which later decides array column n+2.
            b1PosChk(n1ChkIdx) = AppUtilities.ParseBoolText(r2ExpChk1(n1ChkIdx)) '列位置
        Next

        '---------------------------------------------------------------------------------------------------- サブ項目

        Select Case n1ChkSub                                            '選択項目数
            Case -1                                                     '0
                h1DatNon = True
                GoTo ExpEnd
            Case Is > 36                                                'エラーチェック
                n1ChkSub = 36
        End Select

        For n1ChkIdx = 1 To n1ChkSub                                    '項目毎
            ' Sub entry n goes to slot 36+n, so sub entry 1 controls array column 39 and sub entry
            ' 36 controls array column 74.
            b1PosChk(36 + n1ChkIdx) = AppUtilities.ParseBoolText(r2ExpChk2(n1ChkIdx)) '列位置
        Next

        ' Counts the selected slots; only this total decides between the no-data warning and
        ' writing.
        For n1ChkIdx = 1 To 72
            If b1PosChk(n1ChkIdx) = True Then                           'TrueならカウントUP
                n1ExpCtl = n1ExpCtl + 1
            End If
        Next

        ' When every slot is False, for example because all entries parse as false, the warning is
        ' shown and no file is written.
        If n1ExpCtl = e1CtlNum Then                                     'データが一つもない時
            AppUtilities.q0Msg = "出力するデータがありません。" & vbCrLf & vbCrLf & "「データ入出力」の項目指定をご確認ください。"
            AppUtilities.q0Ttl = "■ エクスポート ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

        Else

            'メモリークラスをインスタンス化
            z1Out = New StringBuilder()

            With DataSheet
                Try
                    ' The header line is built only while the first row is rendered, then switched
                    ' off after that row.
                    If DataLoader.LocalSettings.bExpHed = True Then     'ヘッダ
                        b1OutFst = True
                    End If

                    ' Rows are array rows, so row 1 is the first matched row, not the first row of
                    ' the main list.
                    For n1AasRow = SheetHelpers.DialogState.nRowStt To SheetHelpers.DialogState.nRowEnd 'ループ→ 現在の行 → 最終行
                        b1RcdFst = True                                     'レコードの最初
                        r1Rcd = ""                                          'レコード初期化
                        ' Array columns 3 to 83 are walked in order; each case below decides
                        ' whether that column is written and, during the first row, which header
                        ' text it gets.
                        For n1DioCol = 3 To 83                          'ループ→ 種別 → 現在の列 → ３ → 83列
                            Select Case n1DioCol
                                Case 3 To 74                                '2 かなは除く。AAS列位置と一致
                                    ' Column 3 uses slot 1 and column 74 uses slot 72, and the
                                    ' header name index follows the same offset of 2.
                                    b1OutCan = b1PosChk(n1DioCol - 2)
                                    If b1OutCan And b1OutFst Then
                                        r2Hed = SheetHelpers.HeaderState.HeaderNames(n1DioCol - 2)
                                    End If
                                Case 75 To 76, 81, 82                       'サポート製品
                                    ' These columns are never exported.
                                    b1OutCan = False
                                Case 77 To 80                           'フラグ
                                    ' The four history columns are written together or not at all,
                                    ' under one saved setting.
                                    b1OutCan = DataLoader.LocalSettings.bExpAah
                                    If b1OutCan And b1OutFst Then
                                        Select Case n1DioCol
                                            Case 77
                                                r2Hed = "履歴行数"
                                            Case 78
                                                r2Hed = "履歴チェック数"
                                            Case 79
                                                r2Hed = "履歴最後日付"
                                            Case 80
                                                r2Hed = "履歴累計数値"
                                        End Select
                                    End If
                                Case 83                                 '更新日
                                    ' The update date column has its own setting.
                                    b1OutCan = DataLoader.LocalSettings.bExpUpd
                                    If b1OutCan And b1OutFst Then
                                        r2Hed = "更新日"
                                    End If
                                Case Else
                                    b1OutCan = True
                            End Select

                            If b1OutCan = True Then
                                If b1OutFst = True Then
                                    Select Case r2HedTop
                                        Case ""
                                            ' The first header field has no leading separator;
                                            ' later ones are joined by the field separator, each
                                            ' wrapped in the quote mark.
                                            r2HedTop = r2Mrk2 & r2Hed & r2Mrk2
                                        Case Else
                                            r2HedTop = r2HedTop & r2Mrk1 & r2Mrk2 & r2Hed & r2Mrk2
                                    End Select
                                End If

                                ' The separator goes before every field except the first of a
                                ' record, so a record never starts or ends with one.
                                If b1RcdFst = False Then
                                    r1Rcd = r1Rcd & r2Mrk1
                                Else
                                    b1RcdFst = False
                                End If

                                r2Dat = q2AasA(n1DioCol, n1AasRow)
                                Select Case n1DioCol  'データ
                                    Case 39 To 50, 79, 83
                                        ' An empty date mask in a date column is written as an
                                        ' empty value instead of the mask characters.
                                        If r2Dat = "____/__/__" Then
                                            r2Dat = ""
                                        End If
                                    ' Thousands separators are stripped from numeric columns, so
                                    ' "1,234,567" is written as 1234567.
                                    Case 51 To 62, 77, 78, 80
                                        '数値のカンマを除去
                                        r2Dat = AppUtilities.q_StrRpl(r2Dat, ",", "", 0)
                                    Case 63 To 74
                                        Select Case r2Dat
                                            ' Check columns become 1 or 0: "True", "true" or "-1"
                                            ' give 1, and anything else, an empty value included,
                                            ' gives 0.
                                            Case "True", "true", "-1"
                                                r2Dat = "1"
                                            Case Else
                                                r2Dat = "0"
                                        End Select
                                End Select
                                ' With the comma separator and double quotes, values A, 1,234 and
                                ' True in columns 3, 51 and 63 give the record "A","1234","1".
                                r1Rcd = r1Rcd & r2Mrk2 & r2Dat & r2Mrk2
                            End If
                        Next n1DioCol

                        ' The header is appended after the first row's columns were walked but
                        ' before that row's record, so it becomes the first line of the file; it
                        ' is appended at most once, and not at all when the range holds no rows.
                        If b1OutFst = True Then
                            r2HedTop = r2HedTop & vbCrLf
                            z1Out.Append(r2HedTop)
                            b1OutFst = False
                        End If

                        r1Rcd = r1Rcd & vbCrLf
                        z1Out.Append(r1Rcd)
                    Next n1AasRow
                Catch e1Rcd As Exception

                    With Err()
                        ' A rendering error is shown and writing is skipped, so a partly built
                        ' buffer never reaches the file.
                        RetryDialog.a_ErrDsp(.Number, "エクスポートエラー", .Description)
                    End With
                    GoTo ExpEnd
                End Try
            End With

            Do
                Try
                    ' Overwrites the target file (append False) in Shift_JIS, so the Japanese
                    ' headers and the full-width space separator are written in that code page.
                    Using s1Fio As New StreamWriter(DataLoader.LocalSettings.FileDio, False,
                        System.Text.Encoding.GetEncoding("shift_jis"))   'テキスト ファイルを新規作成

                        s1Fio.Write(z1Out.ToString)

                    End Using
                Catch e1Rcd As Exception

                    With Err()
                        ' A failed write can be retried: retrying loops back and rewrites the
                        ' whole buffer, while declining goes to ExpEnd without the completion
                        ' message.
                        If Not RetryDialog.b_ErrRetry(.Number, "ファイルエラー", .Description) Then
                            GoTo ExpEnd
                        End If
                    End With
                    Continue Do
                End Try
                ' The loop is left only after a write that raised no error.
                Exit Do
            Loop

            AppUtilities.q0Msg = "出力（エクスポート）処理を完了しました。"
            AppUtilities.q0Ttl = "■ エクスポート ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If

ExpEnd:
        ' Reached by the success, error and no-selection paths alike, so the status text and
        ' cursor are restored whenever the dialog was accepted.
        BottomLabel.Text = r2Today                                      'メッセージ

        Me.Cursor = Cursors.Default                                     'Cursor

    End Sub

    ''' <summary>
    ''' Collects one mail entry per matched row whose mail column contains "@", with up to three
    ''' name fields, and then runs the mail command; n1YtoLnk counts the entries collected.
    ''' </summary>
    Private Sub aScf_Mlx()                                            '独自メーラ

        Dim n1YtoLnk As Integer = 0
        Dim n1RowStt As Integer = 0
        Dim n1PosMal As Integer = 0                                     '（配信メール）位置
        Dim n1PosSh1 As Integer = 0                                     '（氏名１）位置
        Dim n1PosSh2 As Integer = 0                                     '（氏名２）位置
        Dim n1PosSh3 As Integer = 0                                     '（氏名３）位置
        Dim r1Mal As String = ""                                        'データ 

        ' The +2 turns a stored item position into an array column: MailColumn 5 gives array
        ' column 7, read from sheet column 6 below. A name position of 0 leaves that name unread.
        n1PosMal = SheetHelpers.HeaderState.MailColumn + 2                 'メール 位置
        If SheetHelpers.HeaderState.SirColumn1 <> 0 Then                  '氏名１ 位置
            n1PosSh1 = SheetHelpers.HeaderState.SirColumn1 + 2
        End If
        If SheetHelpers.HeaderState.SirColumn2 <> 0 Then                  '氏名２ 位置
            n1PosSh2 = SheetHelpers.HeaderState.SirColumn2 + 2
        End If
        If SheetHelpers.HeaderState.SirColumn3 <> 0 Then                  '氏名３ 位置
            n1PosSh3 = SheetHelpers.HeaderState.SirColumn3 + 2
        End If

        ' Checked after the positions are computed; when no mail item is set, nothing is collected
        ' and the mail command is not run.
        If SheetHelpers.HeaderState.MailColumn = 0 Then
            AppUtilities.q0Msg = "メール項目が設定されていません。" & vbCrLf & vbCrLf & "（まず「項目設定」で、メール項目を設定してください）"
            AppUtilities.q0Ttl = "■ メール項目未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Return
        End If

        With DataSheet
            ' Sized with a spare slot; entries are filled from index 1 upward without gaps, so
            ' index 0 stays unused.
            ReDim SheetHelpers.MailItems(.MaxRows + 1)
            For n1RowStt = 1 To .MaxRows
                ' The address is read by moving the current cell to sheet column n1PosMal-1 of
                ' each row, one less than its array column, while the names below are read from
                ' q2AasA directly.
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(n1PosMal - 1, n1RowStt - 1)
                r1Mal = .CellText
                ' Any text containing "@" counts as an address; rows without one are skipped and
                ' leave no gap in MailItems.
                If InStr(r1Mal, "@") > 0 Then                           '@ 記号の行
                    n1YtoLnk = n1YtoLnk + 1                              '配信メール数
                    SheetHelpers.MailItems(n1YtoLnk).MailAddress = r1Mal
                    If n1PosSh1 <> 0 Then                               '氏名１
                        SheetHelpers.MailItems(n1YtoLnk).Name1 = q2AasA(n1PosSh1, n1RowStt)
                    End If
                    If n1PosSh2 <> 0 Then                               '氏名２
                        SheetHelpers.MailItems(n1YtoLnk).Name2 = q2AasA(n1PosSh2, n1RowStt)
                    End If
                    If n1PosSh3 <> 0 Then                               '氏名３
                        SheetHelpers.MailItems(n1YtoLnk).Name3 = q2AasA(n1PosSh3, n1RowStt)
                    End If
                End If
            Next
            ' Stored as the number of filled MailItems entries, counted from index 1.
            AppUtilities.LinkCount = n1YtoLnk
        End With

        If n1YtoLnk = 0 Then
            AppUtilities.q0Msg = "配信するメールアドレスがありません。" & vbCrLf & vbCrLf & "（メール項目のメールアドレスをご確認ください）"
            AppUtilities.q0Ttl = "■ 配信メール数ゼロ ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Return
        End If

        DialogLauncher.RunCommand("mlx1", "")
    End Sub

    ''' <summary>
    ''' Copies the shown rows into the print array, then runs the print command with the flow kind
    ''' it was given.
    ''' </summary>
    Private Sub aScf_PrnPrv(ByVal nKndFlw As Integer)                  'プリント&プレビュー

        Dim n1Col As Integer = 0                                        'AAS 列位置
        Dim n1Row As Integer = 0                                        'AAS 行位置

        ' Sized from n1ScfS, the matched row count set by aScf_SetCon; MaxRows equals that count,
        ' so the loop below stays within the bounds.
        ReDim q1ScfA(87, n1ScfS + 1)                                    'リスト（AAS情報）

        With DataSheet                                                   'AAS
            For n1Row = 1 To .MaxRows                                    '行（リスト）毎
                For n1Col = 1 To 86                                      '列（項目）毎
                    ' Columns 1 to 86 of every shown row are copied, including the empty columns 1
                    ' and 2.
                    q1ScfA(n1Col, n1Row) = q2AasA(n1Col, n1Row)          'AAS情報 ← 条件検索
                Next
            Next
        End With

        PrintPreviewHelper.Settings.FlowKind = nKndFlw                   '種別フロー
        ' Marks the print run as using the copied filtered rows; nKndFlw is 11 from the print
        ' button and 12 from the preview button.
        PrintPreviewHelper.Settings.UseScannedData = True                         '条件検索

        DialogLauncher.RunCommand("pra1", "")                           'AAA結果出力

    End Sub

    ''' <summary>
    ''' Sets up form style, the grid library, sheet settings and form size; it runs from Load,
    ''' before any data exists.
    ''' </summary>
    Private Sub aScf_Prp()                                           'プロパティ初期設定

        Dim n1ClwNum As Integer = 0                                     '項目数

        Dim w1Frm As Integer                                            'フォームX
        Dim h1Frm As Integer                                            'フォームY

        SheetHelpers.ApplyFormStyle(Me, Container, True, z2FrmTtl)      'フォーム書式

        aXta_IniStr(o1XtaClrA(1), _
                    o1XtaClrA(2), _
                    o1XtaClrA(3))                                       'AASライブラリ初期化

        ' These settings are made before InitializeSheet is called; with CellEditEnabled False the
        ' cells are not editable.
        SheetHelper.CurrentSettings.nOprMod = 12                        '動作モード
        SheetHelper.CurrentSettings.CellEditEnabled = False                     'エディット許可フラグ
        SheetHelper.CurrentSettings.bResizeCol = True                   '列リサイズ
        SheetHelper.CurrentSettings.nScrBar = 5                         'スクロールバー
        SheetHelper.CurrentSettings.BorderStyleIndex = 2                         '枠線形式

        InitializeSheet(DataSheet)                                      'AAS初期化（この後にセルの書式設定をする）

        For n1ClwNum = 39 To 50                                         '日（列）毎
            FormatDateCells(DataSheet, n1ClwNum, -1, False, False, False) 'AAS日付書式 
        Next

        aXta_RowClr(DataSheet, o1ClrSel1, o1ClrSel2)                    'AASフォーカス時の色

        SheetHelpers.aZzc_AasFixCol(DataSheet)                          'AAS列幅固定

        With DataSheet                                                  'AAS
            .Dock = DockStyle.Fill                                      'アンカー
            ' Column 0 is hidden; column 85 stays as the sheet setup left it except in development
            ' runs, where it is shown 120 wide.
            .Columns(0).Hidden = True                                   'No列隠し

            If AppUtilities.b_Dev() Then                                '開発時に隠し列を表示
                .Columns(85).Hidden = False
                .Columns(85).Width = 120
            End If
        End With

        BottomLabel.Text = "条件検索の合致データのみを 抽出表示しています。" 'メッセージ

        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' The form takes 95% of each screen dimension, so 1920 by 1080 gives 1824 by 1026, and
        ' WinForms keeps it no smaller than the 910 by 600 minimum.
        a_ScreenSiz(1, w1Frm, h1Frm)                                    'Screen Size

        With Me                                                         'フォーム
            .MinimumSize = New Size(910, 600)                           '最小サイズ
            .Width = w1Frm * 0.95
            .Height = h1Frm * 0.95
        End With

    End Sub

    ''' <summary>
    ''' Copies the list grid's column layout and builds q2AasA from the matching rows of q1AasA,
    ''' then sizes, formats and locks the sheet for them.
    ''' </summary>
    Private Sub aScf_SetCon()                                        '条件セット

        ' The search result value that marks a matching row in column 1 of q1AasA.
        Dim r2Rsl As String = SheetHelpers.Screens(2).Result              '検索結果

        ' Indexed by array column 3 to 86, matching the list grid's sheet columns 2 to 85.
        Dim b1Hid(86) As Boolean                                        '隠し
        Dim n1Wid(86) As Integer                                        '幅
        Dim q1Cap(86) As String                                         'キャプション
        Dim n1ClwNum As Integer = 0                                     '項目数
        Dim n1Col As Integer = 0                                        'AAS 列位置
        Dim n1Row As Integer = 0                                        'AAS 行位置
        Dim n1RowMax As Integer = 0                                     'AAS 行最大数

        With DialogLauncher.ListWindow.GridSheet                        'AAS
            ' This copies the visibility, width and caption of sheet columns 2-85 from the XtaAas1
            ' sheet of DialogLauncher.ListWindow. Columns 0 and 1 keep this sheet's own
            ' settings.
            For n1ClwNum = 3 To 86 '列（項目）毎
                b1Hid(n1ClwNum) = .Columns(n1ClwNum - 1).Hidden
                n1Wid(n1ClwNum) = .Columns(n1ClwNum - 1).Width
                q1Cap(n1ClwNum) = .ColumnHeaders(n1ClwNum - 1).Caption
            Next
            n1RowMax = .MaxRows
        End With

        ' First sized for the case where every list row matches, then shrunk once the real count
        ' is known.
        ReDim q2AasA(87, n1RowMax + 1)                                  'リスト（AAS情報）

        With DataSheet                                                   'AAS
            For n1ClwNum = 3 To 86                                       '列（項目）毎
                .Columns(n1ClwNum - 1).Hidden = b1Hid(n1ClwNum)
                .Columns(n1ClwNum - 1).Width = n1Wid(n1ClwNum)
                .ColumnHeaders(n1ClwNum - 1).Caption = q1Cap(n1ClwNum)
            Next
            .MaxRows = n1RowMax
        End With

        ' Rows are packed: n1Col counts matches and serves as the target row, so if list rows 2
        ' and 5 match, row 2 goes to array row 1 and row 5 to array row 2, and n1ScfS ends as 2.
        For n1Row = 1 To n1RowMax                                        'AAS 行数分ループ
            If q1AasA(1, n1Row) = r2Rsl Then                              '検索にヒットしている行なら
                n1Col = n1Col + 1
                For n1ClwNum = 3 To 86                                   '列（項目）毎
                    ' Only columns 3 to 86 are copied; columns 1 and 2 of q2AasA stay empty.
                    q2AasA(n1ClwNum, n1Col) = q1AasA(n1ClwNum, n1Row)    'AAS情報用配列に追加
                Next
            End If
        Next

        ' n1ScfS becomes the shown row count that aScf_PrnPrv later uses; MaxRows shrinks to it so
        ' the grid requests only matched rows.
        n1ScfS = n1Col
        DataSheet.MaxRows = n1ScfS

        ' Preserve keeps the copied rows; only the last dimension changes, which ReDim Preserve
        ' allows.
        ReDim Preserve q2AasA(87, n1ScfS + 1)

        SheetHelpers.aZzc_HedFmtAasNum(DataSheet, SheetHelpers.HeaderState.bNumZero, False) 'AAS数字書式

        ' Column 80 gets its own numeric format from the comma and digit settings at index 8.
        aXta_FmtNum(DataSheet, 80, -1, SheetHelpers.HeaderState.bNumZero, SheetHelpers.HeaderState.AahCommaEnabled(8), n1KtaNum, _
                    SheetHelpers.HeaderState.AahKetaCounts(8), j1KtaNum * -1, j1KtaNum, False, True, False, 1)

        ' Protection together with the lock below keeps sheet columns 38 to 73 locked for every
        ' shown row; these show array columns 39 to 74, the date, number and check columns that
        ' the export converts.
        DataSheet.Protect = True
        With DataSheet
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(38, 0, 73, n1ScfS - 1)
            .CellLock = True
        End With
    End Sub
End Class
