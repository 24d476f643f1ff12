''' <summary>
''' Runs the condition-search dialog, where each of 16 sheet rows holds one search condition and row
''' 17 holds the AND/OR choice that joins them. On show, the previous conditions are copied back
''' from SheetHelpers.SearchState into the sheet. The row buttons open the item-picker ("sel1") and
''' condition-editor ("sci1") dialogs and write their results into visible and hidden columns.
''' Running or releasing a search copies the sheet back into SearchState, builds a WHERE clause from
''' the hidden columns, and hands off to aZzc_SchExe or aZzc_SchRls. The b2Chg flag, set by cell
''' edits and button actions, decides whether closing asks for confirmation.
''' </summary>
Public Class ConditionSearchForm
    '================================================================================
    'Name           : 条件検索フォーム
    'Description    : 条件検索
    '================================================================================

    Const z2FrmTtl As String = "条件検索"   'フォームタイトル

    '-------------------------------通常----------------------------------------
    Dim b2Chg As Boolean = False                '変更有・無し

    '------------------------------フォームイベント-----------------------------------
    Private Sub ConditionSearchForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'フォーム閉じる前

        If Not My.Forms.RetryDialog.b_UnloadCnf(b2Chg, "終了してよろしいですか？") Then
            ' Closing is refused unless b_UnloadCnf, given the current change flag, allows it.
            e.Cancel = True
        Else
            ' Once the close is accepted the flag is cleared, so the pending-change state does not
            ' carry over.
            b2Chg = False
        End If
    End Sub

    ''' <summary>
    ''' The sheet stays hidden until Shown has filled it, so the user never sees the empty grid.
    ''' </summary>
    Private Sub ConditionSearchForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォーム　表示
        DataSheet.Visible = False   '"シート"の表示状態をFalse
        AppUtilities.a_FrmHid(Me)    'フォーム非表示処理

        ' The sheet is styled and its columns are laid out here, before any data is loaded into it
        ' in Shown.
        aSch_Prp()  'プロパティ設定

    End Sub

    ''' <summary>
    ''' Shown runs after Load, so the sheet is already configured when the saved conditions are
    ''' written back into it.
    ''' </summary>
    Private Sub ConditionSearchForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'フォーム表示後

        aSch_SetCon()   '条件　設定

        With DataSheet
            ' The active cell is column 3 of row 1, the "select item" button of the first
            ' condition, so the first action is choosing an item.
            SheetHelper.MoveActive(DataSheet, 3, 1)    '"シート"移動
            .Visible = True     '"シート"の表示状態をTrue
            .Focus()
        End With

        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

        AppUtilities.a_FrmCtr(Me, False)   'フォームコントロール

    End Sub

    '-----------------------------------ボタン・イベント--------------------------------------------
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        'フォーム　閉じる・ボタン　クリック

        Me.Close()

    End Sub

    ''' <summary>
    ''' Passing 1 makes aSch_Main validate the conditions, store them, and run the search.
    ''' </summary>
    Private Sub BtnExe1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExe1.Click
        '条件検索実行・ボタン　クリック
        aSch_Main(1)

    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        '"ヘルプ"ボタンクリック
        SheetHelpers.ShowHelpTopic(Me, "sch1")

    End Sub

    ''' <summary>
    ''' Passing -1 skips validation, resets the stored search state, and releases the search.
    ''' </summary>
    Private Sub ReleaseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseButton.Click
        '条件検索解除・ボタン　クリック
        aSch_Main(-1)

    End Sub

    '-----------------------------------------"シート"イベント----------------------------------------------
    Private Sub DataSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify
        'セル通知

        Dim b2Btn As Boolean = False
        ' OnCellNotify updates b2Chg with edits and reports button presses through b2Btn; only
        ' b2Btn is acted on here.
        Dim b2Spr As Boolean = False
        Dim b2StrCbo As Boolean = False

        SheetHelper.OnCellNotify(DataSheet, e, 1, b2Chg, b2Btn, b2StrCbo)     'セル通知
        ' Button cells are routed to aSch_Btn with the original event, which carries the clicked
        ' row and column.
        If b2Btn Then aSch_Btn(e)           'ボタン押された

    End Sub

    Private Sub DataSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles DataSheet.ColumnWidthChanged
        '列のサイズ　変更後

        SheetHelper.aXta_ColWid(DataSheet)     '列幅調整

    End Sub

    Private Sub DataSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSheet.GotFocus
        'フォーカス取得

        SheetHelper.OnGotFocus(DataSheet)     'フォーカス取得

    End Sub

    Private Sub DataSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown
        '押された時

        Dim b2Chk As Boolean = False
        Dim b2Btn As Boolean = False

        ' 11 is the mode argument for the helper's key handling; the two flags it receives are not
        ' read afterwards.
        SheetHelper.aXta_KeyDwn(DataSheet, e, 11, b2Chk, b2Btn)

    End Sub

    Private Sub DataSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress
        'キー入力状態

        Dim bKeyPrs As Boolean = False       'キープレス

        ' b2Chg is passed so that typing into a cell can mark the form as changed.
        SheetHelper.aXta_KeyPrs(e, b2Chg)    'キープレスイベント

    End Sub

    Private Sub DataSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp
        '離された時

        SheetHelper.aXta_KeyUpp(DataSheet, e)   'キーアップイベント

    End Sub

    Private Sub DataSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles DataSheet.LeaveCell
        'セルを出る

        SheetHelper.aXta_LeaveCel(DataSheet)    'タブシート　セル移動後

    End Sub

    '----------------------------------------関数・条件検索-----------------------------------------------

    Private Sub aSch_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        '条件　ボタンクリック
        'In e:セル通知

        Dim nCol As Integer = 0
        Dim nMsg As Integer = 0
        Dim nSci As Integer = 0

        ' The event position is zero-based; adding 1 gives the 1-based column and row numbers used
        ' throughout this form. For example, a click at Position(4, 2) means column 5 of condition
        ' row 3.
        nCol = e.Position.Column + 1
        nSci = e.Position.Row + 1

        Select Case nCol
            ' Column 1 of row 17 gives nSci = 17, which aSchCls treats as "clear every condition".
            Case 1 '項目クリア
                aSchCls(nSci)

            Case 3 '項目選択
                ' The selection state is reset before the picker runs, and the row's current item
                ' (hidden column 6) is passed in as the preselected value.
                SheetHelpers.ResetSelectionState()
                SheetHelpers.SelectionState.Kind = "sch"
                SheetHelpers.SelectionState.Selected = SheetHelper.nXta_Get(DataSheet, 6, nSci)
                DialogLauncher.RunCommand("sel1", "")

                ' If the picker was cancelled, the row and the change flag are left untouched.
                If Not SheetHelpers.SelectionState.Entered Then Exit Sub
                SheetHelper.aXta_SetTxt(DataSheet, 2, nSci, SheetHelpers.SelectionState.SelectedText, 1)                '選択フィールド名　セット
                ' Choosing a new item makes the old condition text and values A, B and C
                ' meaningless, so they are blanked. The cursor then moves to the row's condition
                ' button (column 5).
                SheetHelper.aXta_SetTxt(DataSheet, 4, nSci, "", 1)                '条件　クリア
                SheetHelper.aXta_SetTxt(DataSheet, 6, nSci, SheetHelpers.SelectionState.Selected.ToString, 1)       '選択値　セット
                SheetHelper.aXta_SetTxt(DataSheet, 7, nSci, "", 1)                '検索値A　クリア
                SheetHelper.aXta_SetTxt(DataSheet, 8, nSci, "", 1)                '検索値B　クリア
                SheetHelper.aXta_SetTxt(DataSheet, 9, nSci, "", 1)                '検索値C　クリア
                SheetHelper.MoveActive(DataSheet, 5, nSci)     'セル移動

            Case 5 '条件
                nMsg = SheetHelper.nXta_Get(DataSheet, 6, nSci)         '選択値　取得

                ' A row with no item in column 6 (value below 1) cannot get a condition, so the
                ' cursor is sent back to the select button in column 3.
                If nMsg < 1 Then    '項目未選択
                    AppUtilities.q0Msg = "条件検索の項目が選択されていません。" & vbCrLf & vbCrLf & "（まず「選択」で、項目を選択してください）"
                    AppUtilities.q0Ttl = "■ 項目未選択 ■"
                    AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
                    SheetHelper.MoveActive(DataSheet, 3, nSci)    'セル移動
                    Exit Sub
                End If

                ' The editor dialog is seeded with this row's item and its current values A, B and
                ' C, so reopening a row shows what was entered before.
                SheetHelpers.ResetSearchState(False)                                            '条件　初期化
                SheetHelpers.SearchState.ScienceHeader = nMsg                                     '検索項目取得値　セット
                SheetHelpers.SearchState.qSciVal1 = SheetHelper.qXta_Get(DataSheet, 7, nSci, 1, False)        '検索値１　取得
                SheetHelpers.SearchState.qSciVal2 = SheetHelper.qXta_Get(DataSheet, 8, nSci, 1, False)        '検索値２　取得
                SheetHelpers.SearchState.nSciVal3 = SheetHelper.nXta_Get(DataSheet, 9, nSci)        '検索値３　取得
                DialogLauncher.RunCommand("sci1", "")                                         '条件検索入力

                ' Only when the editor reports bSciSet are the display text and the three values
                ' written back. Column 9 receives nSciVal3, the numeric condition code that
                ' qSch_Sql later reads.
                If Not SheetHelpers.SearchState.bSciSet Then Exit Sub
                SheetHelper.aXta_SetTxt(DataSheet, 4, nSci, SheetHelpers.SearchState.ScienceCondition, 1)      '検索条件表示　セット
                SheetHelper.aXta_SetTxt(DataSheet, 7, nSci, SheetHelpers.SearchState.qSciVal1, 1)     '検索値１　再セット
                SheetHelper.aXta_SetTxt(DataSheet, 8, nSci, SheetHelpers.SearchState.qSciVal2, 1)     '検索値２　再セット
                SheetHelper.aXta_SetTxt(DataSheet, 9, nSci, SheetHelpers.SearchState.nSciVal3.ToString, 1)            '検索値３　再セット

        End Select

        ' This is reached for every column that did not exit early, including a column-1 clear
        ' whose confirmation was declined.
        b2Chg = True    '変更　有

    End Sub

    ''' <summary>
    ''' Clears one condition row, or all 16 when nRowCls is above 16, after a Yes/No confirmation.
    ''' </summary>
    Private Sub aSchCls(ByVal nRowCls As Integer)
        '項目クリア
        'ウィンドウの"シート"の"項目"列の指定された行、及びフィールド行以降の値をクリアする。

        Dim nRow As Integer = 0
        Dim nVCol As Integer = 0
        Dim nRowFrm As Integer = 0
        Dim nRowTo As Integer = 0
        Dim qTtl As String = ""

        '対象行計算
        '全行クリア
        If nRowCls > 16 Then
            nRowFrm = 1
            nRowTo = 16
            qTtl = "すべての条件"
            '単一行クリア
        Else
            nRowFrm = nRowCls
            nRowTo = nRowCls
            ' The row number is shown in full-width digits, e.g. row 3 gives "条件３".
            qTtl = "条件" & StrConv(nRowCls.ToString, vbWide)
        End If

        '確認
        AppUtilities.q0Msg = qTtl & "をクリアします。" & vbCrLf & vbCrLf & "よろしいですか？"
        AppUtilities.q0Ttl = "■ 条件クリア ■"
        ' Any reply other than 1 leaves the rows unchanged.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

        '対象セル選択
        With DataSheet
            ' Redraw is turned off so the sheet repaints once after the loop, not once per cell.
            .Redraw = False
            For nRow = nRowFrm To nRowTo
                ' Clearing starts at column 2, so the column-1 clear button keeps its content. The
                ' loop runs through every column up to MaxColumns, hidden ones included.
                For nVCol = 2 To .MaxColumns
                    Select Case nVCol
                        Case 3, 5  '"選択"、"条件"ボタン列はスキップ。
                        Case Else
                            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nVCol - 1, nRow - 1)
                            .CellText = ""
                    End Select
                Next
            Next nRow
            .Redraw = True
        End With

    End Sub

    ''' <summary>
    ''' nFlw is 1 to run the search or -1 to release it. The order is: validate (run only), confirm,
    ''' show the progress message, save the sheet into SearchState, call the search routine, then
    ''' close.
    ''' </summary>
    Private Sub aSch_Main(ByVal nFlw As Integer)
        '条件検索　更新
        'nFlw  1 ：実行
        '     -1 ：解除

        Dim qDatPgm As String = ""        '処理区分
        Dim qLblMsg As String = ""        '状態表示用メッセージ

        '各プロシージャへの引き渡し情報の設定
        Select Case nFlw
            Case 1
                qDatPgm = "選択した項目と指定した内容を使用して、条件検索を実行"
                qLblMsg = "条件検索を実行中です・・・"

            Case -1
                qDatPgm = "条件検索の項目と内容を消去し、条件検索を解除"
                qLblMsg = "条件検索を解除中です・・・"

        End Select

        '条件検索の内容が無ければ終了
        If nFlw = 1 Then
            ' Releasing needs no conditions, so only a run checks that at least one row is filled
            ' in.
            If Not bSch_Check() Then Exit Sub
        End If


        '最終確認
        AppUtilities.q0Msg = qDatPgm & "します。" & vbCrLf & vbCrLf & "よろしいですか？"
        AppUtilities.q0Ttl = "■ 条件検索 ■"
        ' A declined confirmation returns before any state is changed.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

        With LblMsg1
            .Text = qLblMsg
            .Visible = True
            ' Refresh paints the label at once, since the work that follows runs on the UI thread
            ' before the form can repaint.
            .Refresh()
        End With
        BottomLabel.Text = qDatPgm & "中です・・・"

        ' SearchState has to be filled, including the SQL, before aZzc_SchExe or aZzc_SchRls runs.
        aSch_SetDat(nFlw)   '検索条件　セット

        Select Case nFlw
            Case 1  '検索実行
                SheetHelpers.aZzc_SchExe()
            Case -1 '検索条件解除
                SheetHelpers.aZzc_SchRls()
        End Select

        ' Clearing the flag before Close lets the FormClosing handler see no pending change.
        b2Chg = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Configures the sheet's appearance and behaviour, hides the internal columns from 6 on, and
    ''' widens the view in developer mode.
    ''' </summary>
    Private Sub aSch_Prp()
        'プロパティ設定

        Dim nRow As Integer = 0
        Dim nWdtAdd As Integer = 300

        SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)                '"フォーム"のタイトル設定

        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
        ' These CurrentSettings values are filled in before InitializeSheet(DataSheet) is called
        ' below.
        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = True
        SheetHelper.CurrentSettings.nScrBar = 1
        SheetHelper.CurrentSettings.BorderStyleIndex = 0
        SheetHelper.CurrentSettings.nRowHei = -1
        SheetHelper.CurrentSettings.CellBackColorMode = -11
        SheetHelper.InitializeSheet(DataSheet)
        SheetHelper.aXta_RowClr(DataSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)
        ' Row 17, the AND/OR row, gets its own black-on-Honeydew colouring.
        SheetHelper.ClearColors(DataSheet, -1, 17, Color.Black, Color.Honeydew, False)

        With DataSheet
            ' Columns 6 onward hold the item key, values A, B and C, and whatever else lies up to
            ' MaxColumns; users do not see them.
            For nRow = 6 To .MaxColumns
                .Columns(nRow - 1).Hidden = True    '非表示
            Next
        End With

        BottomLabel.Text = "条件検索する項目と、その内容を指定し、実行してください。"

        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        ' In developer mode the hidden columns are shown again, and both the sheet and the form
        ' grow by 300 so they fit.
        If AppUtilities.b_Dev() Then
            With DataSheet
                For nRow = 6 To .MaxColumns
                    .Columns(nRow - 1).Hidden = False   '表示
                Next
                .Width += nWdtAdd
            End With
            Me.Width += nWdtAdd
        End If

    End Sub

    ''' <summary>
    ''' Restores the sheet from SearchState. It is the reverse of the Case 1 branch of aSch_SetDat,
    ''' using the same columns, rows 1–16, and the combo in column 1 of row 17.
    ''' </summary>
    Private Sub aSch_SetCon()
        'フォーム・ロード時表示の検索条件の設定

        Dim nLopMen As Integer = 0

        ' The combo index is 1 for AND and 2 for OR; aSch_SetDat maps index 1 back to bAnd = True.
        If SheetHelpers.SearchState.bAnd Then nLopMen = 1 Else nLopMen = 2
        SheetHelper.aXta_SetCbo(DataSheet, 1, 17, nLopMen)
        ' Each column is restored from one delimited text block covering rows 1 to 16, matching
        ' the block GetClipboardText saved for that column.
        SheetHelper.aXta_SetClpFlx(DataSheet, 2, 1, 2, 16, SheetHelpers.SearchState.ClipHeader, 1, False)                     '検索項目名　再セット
        SheetHelper.aXta_SetClpFlx(DataSheet, 4, 1, 4, 16, SheetHelpers.SearchState.ClipCondition, 1, False)                     '検索条件　再セット
        SheetHelper.aXta_SetClpFlx(DataSheet, 6, 1, 6, 16, SheetHelpers.SearchState.ClipHiddenHeader, 1, False)                  '検索項目G_LAB　再セット
        SheetHelper.aXta_SetClpFlx(DataSheet, 7, 1, 7, 16, SheetHelpers.SearchState.qClpHidVal1, 1, False)                 '検索文字列A　再セット
        SheetHelper.aXta_SetClpFlx(DataSheet, 8, 1, 8, 16, SheetHelpers.SearchState.qClpHidVal2, 1, False)                 '検索文字列B　再セット
        SheetHelper.aXta_SetClpFlx(DataSheet, 9, 1, 9, 16, SheetHelpers.SearchState.qClpHidVal3, 1, False)                 '検索文字列C　再セット

    End Sub

    ''' <summary>
    ''' Saves the sheet into SearchState for a run, or resets it for a release. In both cases
    ''' FollowMode records which one happened.
    ''' </summary>
    Private Sub aSch_SetDat(ByVal nFlw As Integer)
        '検索条件　セット

        Select Case nFlw
            Case 1
                With SheetHelpers.SearchState
                    ' bAnd is set first because qSch_Sql reads SearchState.bAnd to choose the
                    ' joining word.
                    .bAnd = SheetHelper.GetComboIndex(DataSheet, 1, 17) = 1                              '論理演算子　設定
                    .ClipHeader = SheetHelper.GetClipboardText(DataSheet, 2, 1, 2, 16, 1)                          '検索項目名　設定
                    .ClipCondition = SheetHelper.GetClipboardText(DataSheet, 4, 1, 4, 16, 1)                          '検索条件　設定
                    .ClipHiddenHeader = SheetHelper.GetClipboardText(DataSheet, 6, 1, 6, 16, 1)                          '検索項目G_LAB　設定
                    .qClpHidVal1 = SheetHelper.GetClipboardText(DataSheet, 7, 1, 7, 16, 1)                          '検索文字列A　設定
                    .qClpHidVal2 = SheetHelper.GetClipboardText(DataSheet, 8, 1, 8, 16, 1)                          '検索文字列B　設定
                    .qClpHidVal3 = SheetHelper.GetClipboardText(DataSheet, 9, 1, 9, 16, 1)                          '検索文字列C　設定
                    ' The SQL is built from the sheet cells, not from the clip strings just saved.
                    .Sql = qSch_Sql()                                  '条件文生成
                End With
            Case -1
                ' True is passed here, while aSch_Btn passes False; the flag changes the kind of
                ' reset ResetSearchState performs.
                SheetHelpers.ResetSearchState(True)
        End Select

        SheetHelpers.SearchState.FollowMode = nFlw

    End Sub

    ''' <summary>
    ''' Returns True when at least one row 1–16 has a value above 0 in the last sheet column.
    ''' Otherwise it shows a notice and returns False.
    ''' </summary>
    Private Function bSch_Check() As Boolean
        '条件検索の指定確認
        'Retrun True:条件あり,False:条件なし

        Dim bChk As Boolean = False
        Dim nVCol As Integer = 0
        Dim nRow As Integer = 0

        With DataSheet
            nVCol = .MaxColumns
            For nRow = 1 To 16
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(nVCol - 1, nRow - 1)
                ' n_Cchg turns the cell text into a number; a blank or zero cell counts as "no
                ' condition" for that row.
                If AppUtilities.n_Cchg(.CellText) > 0 Then
                    bChk = True
                    Exit For
                End If
            Next
        End With

        If Not bChk Then    '検索条件未選択
            AppUtilities.q0Msg = "条件検索する条件が設定されていません。"
            AppUtilities.q0Ttl = "■ 条件検索 条件未設定 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
        End If

        Return bChk

    End Function

    ''' <summary>
    ''' Builds " WHERE ..." from rows whose column 9 code is above 0, joined by " AND " or " OR ".
    ''' For example, with AND and two rows — numeric code 1, A=10, B=20 on field F1, and text code
    ''' 1, A=ab on field F2 — the result is " WHERE F1 BETWEEN 10 AND 20 AND F2 LIKE'%ab%'". If no
    ''' row qualifies, the result is an empty string.
    ''' </summary>
    Private Function qSch_Sql() As String
        '条件指定　条件文生成
        'Retrun WhereSqlコマンド

        Dim nSci As Integer = 0                 '検索項目 FLD_KEY
        Dim qSql As String = ""                 '検索条件
        Dim qCon As String = ""                 '検索式
        Dim qFld As String = ""                 '検索フィールド名
        Dim nSchVal As Integer = 0              '検索式（数値）
        Dim nClm As Integer = 0                 '項目-　G_LAB
        Dim nMsg As Integer = 0                 '構成比
        Dim qClpHidVal1 As String = ""          '検索文字列A
        Dim qClpHidVal2 As String = ""          '検索文字列B
        Dim bAnd As Boolean = SheetHelpers.SearchState.bAnd    'And検索条件

        If bAnd Then qSql = " AND " Else qSql = " OR "
        With DataSheet
            For nRow As Integer = 1 To 16
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(9 - 1, nRow - 1)
                nSchVal = AppUtilities.n_Cchg(.CellText)

                If nSchVal > 0 Then
                    '----------------------------------検索条件各種取得-------------------------------
                    If qCon <> "" Then qCon = qCon & qSql                           'And,Or条件追加
                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(6 - 1, nRow - 1)
                    nSci = AppUtilities.n_Cchg(.CellText)                                  '検索項目 FLD_KEY
                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(7 - 1, nRow - 1)
                    qClpHidVal1 = .CellText                                         '検索文字列A
                    .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(8 - 1, nRow - 1)
                    qClpHidVal2 = .CellText                                         '検索文字列B
                    ' The row's item key from column 6 is turned into the SQL field name and,
                    ' below, into a header category that picks the condition form.
                    qFld = DataLoader.GetFieldName(nSci)                                       'フィールド名　FLD_LAB
                    '取得した検索項目の条件に応じてSQL生成

                    nClm = SheetHelpers.GetHeaderCategory(nSci)
                    Select Case nClm
                        ' Category 2 is numeric and has one more mode (5) than category 3.
                        Case 2
                            Select Case nSchVal
                                Case 1      'AnO（区間）
                                    qCon = qCon & qFld & " BETWEEN " & qSch_Num(qClpHidVal1) & " AND " & qSch_Num(qClpHidVal2)
                                Case 2      'AnOnoAno（区間を除く）
                                    qCon = qCon & qFld & " NOT BETWEEN " & qSch_Num(qClpHidVal1) & " AND " & qSch_Num(qClpHidVal2)
                                Case 3      'eq0（０クリア）
                                    qCon = qCon & qFld & "=0"
                                Case 4      'ne0（０以外）
                                    qCon = qCon & qFld & "<>0"
                                Case 5      'ii（上１ケタ　ZZ.001～ZZ.999）
                                    nMsg = AppUtilities.n_Cchg(qClpHidVal1) '構成比を表す数値を設定。
                                    'XX(-ZZ-)．YYY 4桁数値
                                    'この数値を & MOD 10000 で XX．YYYデータを取り出し。(右詰４桁)
                                    'そこに余りの３ケタ（YYY）を３桁落としより整数化。
                                    'そこから、上位１ケタのみをとり、それを以下にて表現。
                                    Dim qUpp As String = qSch_Num(qClpHidVal1)
                                    ' For mode 5 the upper bound is A + 0.99. For example, A =
                                    ' "12" gives "((F MOD 10000) / 100) BETWEEN 12 AND 12.99". If
                                    ' A is not numeric, both bounds are NULL.
                                    If qUpp <> "NULL" Then qUpp = (Decimal.Parse(qUpp, System.Globalization.CultureInfo.InvariantCulture) + 0.99D).ToString(System.Globalization.CultureInfo.InvariantCulture)
                                    qCon = qCon & "((" & qFld & " MOD 10000) / 100) BETWEEN " & qSch_Num(qClpHidVal1) & " AND " & qUpp
                            End Select

                        Case 3

                            Select Case nSchVal
                                Case 1      'AnO（区間）
                                    qCon = qCon & qFld & " BETWEEN " & qSch_Num(qClpHidVal1) & " AND " & qSch_Num(qClpHidVal2)
                                Case 2      'AnOnoAno（区間を除く）
                                    qCon = qCon & qFld & " NOT BETWEEN " & qSch_Num(qClpHidVal1) & " AND " & qSch_Num(qClpHidVal2)
                                Case 3      'eq0（０クリア）
                                    qCon = qCon & qFld & "=0"
                                Case 4      'ne0（０以外）
                                    qCon = qCon & qFld & "<>0"
                            End Select
                        ' Boolean.ToString gives "True"/"False", so the clause reads e.g.
                        ' "F=True".
                        Case 4      'Boolean型条件検索
                            Select Case nSchVal
                                Case 1      '＝－True
                                    qCon = qCon & qFld & "=" & True.ToString
                                Case 2      '＝－False
                                    qCon = qCon & qFld & "=" & False.ToString
                            End Select
                        '-----------------------------------文字列条件生成------------------------------------
                        Case 5
                            Select Case nSchVal
                                Case 1      'LkS（一致）
                                    ' The % on both sides makes this a substring match anywhere in
                                    ' the field.
                                    ' 履歴・拡張の日付は表示文字（yyyy/MM/dd）で保存されているので、日付値をその形にして探す
                                    qCon = qCon & qFld & " LIKE'%" & AppUtilities.q_SqlWld(AppUtilities.FormatDate(AppUtilities.n_Cchg(qClpHidVal1), False, 11)) & "%'"
                                Case 2      'LkSnotS（一致を除く）
                                    qCon = qCon & qFld & " NOT LIKE'%" & AppUtilities.q_SqlWld(AppUtilities.FormatDate(AppUtilities.n_Cchg(qClpHidVal1), False, 11)) & "%'"
                            End Select
                        Case Else   'その他文字列
                            Select Case nSchVal
                                Case 1      'LkS（一致）
                                    ' Free text from A goes through q_SqlWld before being wrapped
                                    ' in % on both sides.
                                    qCon = qCon & qFld & " LIKE'%" & AppUtilities.q_SqlWld(qClpHidVal1) & "%'"
                                Case 2      'LkSnotS（一致を除く）
                                    qCon = qCon & qFld & " NOT LIKE'%" & AppUtilities.q_SqlWld(qClpHidVal1) & "%'"
                                Case 3      'eqS（文字発生なし）
                                    ' Modes 3 and 4 test for an empty string only, not for NULL.
                                    qCon = qCon & qFld & "=''"
                                Case 4      'neS（文字発生あり）
                                    qCon = qCon & qFld & "<>''"
                            End Select
                    End Select
                End If

            Next
        End With

        ' WHERE is only added when at least one condition was produced, so an empty sheet yields
        ' an empty string.
        If qCon <> "" Then qCon = " WHERE " & qCon                                  '先頭に"WHERE"節挿入

        Return qCon

    End Function

    ''' <summary>
    ''' Turns user text into a SQL numeric literal, or the word NULL when the text is not a number.
    ''' </summary>
    Private Function qSch_Num(ByVal qVal As String) As String
        '数値文字列の検証
        'Retrun 数値の文字列（数値でなければ NULL）

        Dim dVal As Decimal = 0

        ' The text is parsed in the user's culture with NumberStyles.Number (sign, thousands
        ' separators and decimal point allowed) and written back in the invariant culture. For
        ' example, "1,234.5" becomes "1234.5", so the SQL always uses "." as the decimal point and
        ' has no separators.
        If Decimal.TryParse(qVal, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, dVal) Then
            Return dVal.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If

        ' Empty or non-numeric input becomes the literal NULL, so the calling code gets a valid
        ' SQL token rather than blank text.
        Return "NULL"

    End Function

End Class
