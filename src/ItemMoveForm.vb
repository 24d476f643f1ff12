' Lets the user reorder, one class at a time, two blocks of header items shown on a 36-row sheet,
' then saves the new order to the report settings and, if chosen, to the master file. Load builds
' the fixed layout and Shown fills the sheet from Headers(n2Cla). A button cell in column 5, 6, 11
' or 12 swaps a row's three cells with its neighbour and sets b2Chg. bHdm_Sve copies the sheet
' back into Headers, builds LinkIntArray from the order-number cells and runs the save steps in
' order, stopping at the first failure. b2Chg is shared by the close, class-change and save paths
' to decide whether to prompt.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Public Class ItemMoveForm

    '-------------------------------------------------------------------------------
    '　帳票ヘッダー（項目移動）
    '-------------------------------------------------------------------------------

    '内部フォーム定数宣言
    Private Const z2FrmTtl As String = "項目移動"

    '内部フォーム変数宣言
    Private b2Chg As Boolean = False       'データ変更フラグ
    ''' <summary>
    ''' Index of the class being edited, used with Headers and q1ClaA; Load replaces the default
    ''' with the current group's class, and aHdm_ClaChg replaces it with the user's choice.
    ''' </summary>
    Private n2Cla As Integer = 1           'クラス番号

    ''' <summary>
    ''' The return value of n_UnloadCnf picks the action: -1 saves first and keeps the form open if
    ''' the save fails, 0 cancels the close, and any other value closes without saving.
    ''' </summary>
    Private Sub ItemMoveForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        '終了処理

        '確認ダイアログを表示
        Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "実行")

            '保存して終了
            Case -1
                ' A failed save cancels the close, so the user's edits stay on screen.
                If bHdm_Sve() = False Then
                    e.Cancel = True
                    Exit Sub
                End If

            '終了不可
            Case 0
                ' Exit Sub skips the flag reset below, so a cancelled close keeps b2Chg set and
                ' the next close prompts again.
                e.Cancel = True
                Exit Sub

        End Select

        'データ変更フラグを初期化
        b2Chg = False

    End Sub

    ''' <summary>
    ''' The sheet and the form stay hidden while aHdm_Prp builds the layout; the cell values are
    ''' filled later, in the Shown handler.
    ''' </summary>
    Private Sub ItemMoveForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        '初期処理

        'シートを非表示
        Me.ItemSheet.Visible = False

        '初期設定
        n2Cla = Groups(o1App.nGrpNow).ClassNumber

        'フォームを隠す
        AppUtilities.a_FrmHid(Me)

        'プロパティ設定
        aHdm_Prp()

        '表示設定
        aHdm_Edi()

    End Sub

    ''' <summary>
    ''' aHdm_SetCon runs before the sheet is made visible, so the user never sees the sheet half
    ''' filled.
    ''' </summary>
    Private Sub ItemMoveForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Shown
        '画面表示後処理

        Call aHdm_SetCon()           'スプレッドのセル設定
        With Me.ItemSheet
            .Visible = True
            .Focus()                 'スプレッドにフォーカス設定（変更不可）
        End With
        AppUtilities.a_FrmCtr(Me, False)     'フォームを中央上部へ移動

        'メッセージ設定
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub

    Private Sub BtnChg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnChg1.Click
        '変更ボタンクリック

        aHdm_ClaChg()        'クラス変更

    End Sub

    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnClo1.Click
        '閉じるボタンクリック

        Me.Close()               '終了

    End Sub

    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnEnt1.Click
        '決定ボタンクリック

        'メッセージボックス設定
        AppUtilities.q0Msg = "項目移動を実行します。" & vbCrLf & vbCrLf & "よろしいですか？"
        AppUtilities.q0Ttl = "■ 項目移動 ■"

        ' Only a return of 1 goes on to save; any other answer, including the timeout of 30,
        ' leaves the form unchanged.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub 'キャンセル

        'データ保存実行
        If bHdm_Sve() = True Then
            ' The form closes only when the save succeeds, and bHdm_Sve has already cleared b2Chg
            ' by then.
            Me.Close()
        End If

    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles HelpButton.Click
        '[?]ボタンクリック

        ShowHelpTopic(Me, "hdm1")        'ヘルプファイル表示

    End Sub

    ''' <summary>
    ''' OnCellNotify may set b2Chg through its arguments; the swap runs only when it reports the
    ''' key-input case in bCz1.
    ''' </summary>
    Private Sub ItemSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
    Handles ItemSheet.CellNotify
        'スプレッドのセル通知イベント時

        Dim bCz1 As Boolean = False       'キー入力区分
        Dim bCz2 As Boolean = False       '全選択区分
        Dim bCz3 As Boolean = False       '行選択区分

        Call OnCellNotify(Me.ItemSheet, e, 1, b2Chg, bCz1, bCz3)     'セル通知時処理

        If bCz1 Then            'キー入力がエンターキーならば…
            Call aHdm_Btn(e)    'ボタンクリック処理
        End If

    End Sub

    Private Sub ItemSheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
    Handles ItemSheet.ColumnWidthChanged
        '列幅が変わった時

        Call aXta_ColWid(Me.ItemSheet)             '列幅設定

    End Sub

    Private Sub ItemSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ItemSheet.GotFocus
        'フォーカス設定時

        Call SheetHelper.OnGotFocus(Me.ItemSheet)                    '行選択色設定

    End Sub

    Private Sub ItemSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles ItemSheet.KeyDown
        'キーを押し下げた時

        Dim bCz1 As Boolean = False          '全選択区分
        Dim bCz2 As Boolean = False          '行選択区分

        Call aXta_KeyDwn(Me.ItemSheet, e, 11, bCz1, bCz2)      '上下移動設定（改行あり）

    End Sub

    Private Sub ItemSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles ItemSheet.KeyPress
        'キーを押して離した時

        Dim bRet As Boolean = False          '再帰呼出区分

        Call aXta_KeyPrs(e, b2Chg)           'キー押し下げ時処理

    End Sub

    Private Sub ItemSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles ItemSheet.KeyUp
        'キーを押し上げた時

        Call aXta_KeyUpp(Me.ItemSheet, e)      'キーアップ時処理

    End Sub

    Private Sub ItemSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
    Handles ItemSheet.LeaveCell
        'セルを離れる時

        Call aXta_LeaveCel(Me.ItemSheet)     'セルを離れる時処理

    End Sub

    ''' <summary>
    ''' Swaps the row under the clicked button cell with the row above or below it. Columns 5 and 6
    ''' move within the first block (columns 2-4), and columns 11 and 12 move within the second
    ''' block (columns 8-10). Each block row keeps its text, its "(old n)" label and its order
    ''' number together.
    ''' </summary>
    Private Sub aHdm_Btn(ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs)
        'ボタンクリック処理

        Dim n_Col As Integer = 0            '列(1-)
        Dim n_ColS As Integer = 0           'コピー元列(1-)
        Dim n_Row As Integer = 0            '行(1-)
        Dim n_RowS As Integer = 0           'スワップ元行(1-)
        Dim qClpT As String = ""            'クリップボード(テキスト)
        Dim qClpS As String = ""            'クリップボード(テキスト)

        'インデックス取得
        With e.Position
            ' Positions from the sheet are zero-based, while the helpers below take one-based
            ' columns and rows.
            n_Col = .Column + 1
            n_Row = .Row + 1
        End With

        'コピー元行決定
        Select Case n_Col
            Case 5
                n_ColS = 2
                n_RowS = n_Row - 1
            Case 6
                n_ColS = 2
                n_RowS = n_Row + 1
            Case 11
                n_ColS = 8
                n_RowS = n_Row - 1
            Case 12
                n_ColS = 8
                n_RowS = n_Row + 1
        End Select

        ' The neighbour must lie on the sheet and, in the second block, in the same group of 12.
        If n_RowS < 1 OrElse n_RowS > 36 Then Exit Sub
        ' The second block is split into groups of 12 rows (date, number, check). For example,
        ' with row 12 and column 12, n_RowS is 13; (11)\12 = 0 differs from (12)\12 = 1, so
        ' nothing moves.
        If n_ColS = 8 AndAlso (n_Row - 1) \ 12 <> (n_RowS - 1) \ 12 Then Exit Sub

        'セル入れ替え
        qClpT = GetClipboardText(Me.ItemSheet, n_ColS, n_Row, n_ColS + 2, n_Row, 1)
        ' Both rows are read before either is written, so each paste uses the other row's original
        ' contents.
        qClpS = GetClipboardText(Me.ItemSheet, n_ColS, n_RowS, n_ColS + 2, n_RowS, 1)
        Call aXta_SetClpFlx(Me.ItemSheet, n_ColS, n_RowS, n_ColS + 2, n_RowS, qClpT, 1, False)
        Call aXta_SetClpFlx(Me.ItemSheet, n_ColS, n_Row, n_ColS + 2, n_Row, qClpS, 1, False)

        '背景色設定
        Call ClearColors(Me.ItemSheet, n_ColS + 1, n_Row, Color.MistyRose, Color.Maroon, False)
        ' Both swapped rows get the same colours, so moved rows stand out from the grey colouring
        ' set by aHdm_DspOrder.
        Call ClearColors(Me.ItemSheet, n_ColS + 1, n_RowS, Color.MistyRose, Color.Maroon, False)

        'データに変更があった時
        b2Chg = True

    End Sub

    ''' <summary>
    ''' Any unsaved moves are settled first, through save, discard or cancel. The class picker then
    ''' runs, and the sheet is reloaded only if a different class was entered.
    ''' </summary>
    Private Sub aHdm_ClaChg()
        '画面クラス変更

        Dim nCla As Integer = 0         '新クラス

        '変更があれば、前クラスのチェック処理
        If b2Chg Then

            'メッセージボックス設定
            AppUtilities.q0Msg = "現在クラスの項目が移動されています。" & vbCrLf & vbCrLf & "保存しますか？"
            AppUtilities.q0Ttl = "■ 保存 ■"

            '確認メッセージ表示
            Select Case AppUtilities.n_MsgBox(-2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)

                'Yes
                Case 1
                    ' A failed save stops the class change, and b2Chg stays set.
                    If bHdm_Sve() = False Then Exit Sub

                'No
                Case 2
                '保存せずに続行

                'クラス変更取り消し
                Case Else
                    ' Any answer other than Yes (1) or No (2), such as a cancel or the timeout,
                    ' keeps the current class.
                    Exit Sub

            End Select

            'データ変更フラグを初期化
            b2Chg = False

        End If

        '初期処理
        Call ResetSelectionState()
        ' The picker starts with the current class selected; it reports its result through
        ' SelectionState.Entered and SelectionState.Selected.
        SelectionState.Kind = "cla"
        SelectionState.Selected = n2Cla

        'クラス選択
        Call DialogLauncher.RunCommand("sel1", "")

        '選択中止の時
        If SelectionState.Entered = False Then Exit Sub

        '選択クラスを取得
        nCla = SelectionState.Selected

        '前クラスと同じならば、何もしない
        If n2Cla = nCla Then Exit Sub

        'クラスが変わった場合
        n2Cla = nCla         '前クラスを設定
        ' The reload replaces every cell from the new class's stored header text and resets the
        ' order numbers to 1-36.
        aHdm_SetCon()        'スプレッドのセル設定（置換え）

    End Sub

    ''' <summary>
    ''' Resets the order columns to the identity order. Each row n gets "(old n)" and n in both
    ''' blocks, so a row's number later shows which original item ended up there.
    ''' </summary>
    Private Sub aHdm_DspOrder()
        '項目順序を表示

        Dim nCnt2 As Integer = 0         '項目2の添字
        Dim nCnt1 As Integer = 0         '項目1の添字

        '項目1と2の順序番号を設定
        With ItemSheet
            nCnt1 = 1
            Do
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(2, nCnt1 - 1)
                .CellText = "（旧" & nCnt1.ToString() & "）"
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(3, nCnt1 - 1)
                .CellText = nCnt1.ToString()

                ' nCnt2 moves in step with nCnt1, so both blocks are numbered 1-36.
                nCnt2 += 1
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(8, nCnt1 - 1)
                .CellText = "（旧" & nCnt2.ToString() & "）"
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(9, nCnt1 - 1)
                .CellText = nCnt2.ToString()

                nCnt1 += 1
            Loop While nCnt1 <= 36

            '背景色設定
            Call ClearColors(Me.ItemSheet, 3, -1, Color.WhiteSmoke, Color.FromArgb(96, 96, 96), False)
            Call ClearColors(Me.ItemSheet, 9, -1, Color.WhiteSmoke, Color.FromArgb(96, 96, 96), False)

        End With

    End Sub

    ''' <summary>
    ''' The class selector appears only when more than one class exists.
    ''' </summary>
    Private Sub aHdm_Edi()
        'フォームの表示設定

        'クラス選択の表示設定
        Me.ClassGroup.Visible = (o1Max.MaxClasses > 1)

    End Sub

    ''' <summary>
    ''' Builds the fixed parts of the sheet that do not depend on the class. These are the row
    ''' labels, the group colours and the grey cells for buttons that cannot move. It also sets the
    ''' form's size.
    ''' </summary>
    Private Sub aHdm_Prp()
        'フォームのプロパティを設定

        Dim nCnt1 As Integer = 0        '列1
        Dim nHgt As Integer = 0         '画面の高さ
        Dim nCnt2 As Integer = 0        '列2
        Dim qDat As String = ""         '項目分類

        'フォームスタイル設定
        Call SheetHelpers.ApplyFormStyle(Me, Me.MainContainer, True, z2FrmTtl)

        'シート設定
        Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
        CurrentSettings.nOprMod = 11             '標準クラスのスプレッドシート基本設定
        CurrentSettings.CellEditEnabled = False          'セル表示モード
        CurrentSettings.bResizeCol = True        '列幅変更可能
        CurrentSettings.nScrBar = 5              'スクロールバー
        CurrentSettings.BorderStyleIndex = 2              '罫線スタイル
        CurrentSettings.CellBackColorMode = -11

        Call InitializeSheet(Me.ItemSheet)       'シート設定
        Call aXta_RowClr(Me.ItemSheet, o1ClrSel1, o1ClrSel2)       '行選択背景色

        'スプレッドのプロパティ設定
        '------------------------------------------------------------------------------
        With ItemSheet

            .Dock = DockStyle.Fill

            '日付格納
            qDat = "日付"
            ' Column 6 labels count 1-12 three times. nCnt1 returns to 0 after 12, and the prefix
            ' changes from 日付 to 数値 to チェック, so row 13 reads 数値1 and row 25 reads チェック1.
            nCnt2 = 1
            Do
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, nCnt2 - 1)
                .CellText = "文字" & nCnt2.ToString()

                nCnt1 += 1
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(6, nCnt2 - 1)
                .CellText = qDat & nCnt1.ToString()

                If nCnt1 = 12 Then
                    nCnt1 = 0

                    Select Case qDat
                        Case "日付"
                            qDat = "数値"
                        Case "数値"
                            qDat = "チェック"
                    End Select

                End If

                nCnt2 += 1
            Loop While nCnt2 <= 36

            '背景色設定
            Call ClearColors(Me.ItemSheet, 1, -1, Color.White, Color.FromArgb(0, 64, 0), False)
            Call ClearColors(Me.ItemSheet, 7, -1, Color.White, Color.Black, False)
            ' Each group of 12 rows in column 6 gets its own background colour, matching the
            ' groups that aHdm_Btn keeps separate.
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(6, 0, 6, 11)
            .CellBackColor = Color.FromArgb(80, 80, 0)
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(6, 12, 6, 23)
            .CellBackColor = Color.FromArgb(64, 0, 0)
            .CellRange = New GrapeCity.Win.ElTabelleSheet.Range(6, 24, 6, 35)
            .CellBackColor = Color.FromArgb(0, 0, 64)

            ' The first row's up button in the first block is greyed, since row 1 cannot move up.
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(4, 0)
            .CellBackColor = Color.Gainsboro
            nCnt2 = 1
            ' The loop greys the up button at rows 1, 13 and 25, the first row of each 12-row
            ' group in the second block.
            Do
                .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(10, nCnt2 - 1)
                .CellBackColor = Color.Gainsboro
                nCnt2 += 12
            Loop While nCnt2 <= 25

            '開発用
            If AppUtilities.b_Dev() Then
                ' In development mode these two columns are shown at width 30; they are the
                ' positions where aHdm_DspOrder writes the plain order numbers.
                .Columns(3).Hidden = False
                .Columns(3).Width = 30
                .Columns(9).Hidden = False
                .Columns(9).Width = 30
            End If

        End With
        '------------------------------------------------------------------------------

        'ツールチップ＆キャプション文字設定
        Call AppUtilities.ShowToolTip(Me.HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)              'ヘルプボタン
        Me.BottomLabel.Text = "項目順序を変更できます。"

        'フォームのサイズと位置を設定
        Call AppUtilities.a_ScreenSiz(1, 0, nHgt)                      '画面のサイズ取得
        With Me
            .MinimumSize = New Size(910, 600)
            ' For example, a screen height of 1080 gives a form height of 1026, but never less
            ' than the minimum of 600.
            .Height = CInt(nHgt * 0.95)
        End With

    End Sub

    ''' <summary>
    ''' Events are disabled while the cells are filled, so the writes do not reach the sheet's event
    ''' handlers. aHdm_DspOrder runs first so that the numbers match the freshly loaded text.
    ''' </summary>
    Private Sub aHdm_SetCon()
        'スプレッドのセルに値を設定

        AppUtilities.EventsEnabled = False                         'イベントを中止

        '画面クラス表示
        Me.ClassLabel.Text = q1ClaA(n2Cla)

        '項目順序を表示
        Call aHdm_DspOrder()

        '項目1と2をクリップからセット
        Call aXta_SetClpFlx(Me.ItemSheet, 2, 1, 2, 36, Headers(n2Cla).ClipboardHed1, 1, False)
        ' Each class stores its two blocks as clipboard-format text for rows 1-36 of columns 2 and
        ' 8.
        Call aXta_SetClpFlx(Me.ItemSheet, 8, 1, 8, 36, Headers(n2Cla).ClipboardHed2, 1, False)

        ' Events are turned back on only at the end; an exception in the calls above would leave
        ' them off.
        AppUtilities.EventsEnabled = True                          'イベントを継続

    End Sub

    ''' <summary>
    ''' Writes the current sheet order back into the class's stored text; aHdm_SetCon reads the same
    ''' columns and rows.
    ''' </summary>
    Private Sub aHdm_SetDat()
        'データをセット

        With Headers(n2Cla)
            .ClipboardHed1 = GetClipboardText(Me.ItemSheet, 2, 1, 2, 36, 1)
            .ClipboardHed2 = GetClipboardText(Me.ItemSheet, 8, 1, 8, 36, 1)
        End With

    End Sub

    ''' <summary>
    ''' Builds the table that maps each new position to the original item number and passes it to
    ''' the "hd1" operation. Indexes 1-36 come from the first block, and indexes 37-72 come from the
    ''' second block's three groups, each shifted by 36.
    ''' </summary>
    Private Function bHdm_Aax() As Boolean
        '帳票設定作成時処理

        Dim nCnt As Integer = 0              '添字

        bHdm_Aax = False

        'スプレッドから項目番号を変換テーブルへ格納
        ReDim LinkIntArray(73)

        '1行目
        For nCnt = 1 To 36
            ' The value is the order number that travelled with the row, so an unmoved sheet gives
            ' LinkIntArray(n) = n.
            LinkIntArray(nCnt) = nXta_Get(Me.ItemSheet, 4, nCnt)
        Next nCnt

        '2行目
        For nCnt = 1 To 12
            ' The second block's numbers are offset by 36. For example, an unmoved row 13 stores
            ' 36 + 13 = 49 at index 49.
            LinkIntArray(36 + nCnt) = 36 + nXta_Get(Me.ItemSheet, 10, nCnt)
        Next nCnt

        '3行目
        For nCnt = 1 To 12
            LinkIntArray(48 + nCnt) = 36 + nXta_Get(Me.ItemSheet, 10, 12 + nCnt)
        Next nCnt

        '4行目
        For nCnt = 1 To 12
            LinkIntArray(60 + nCnt) = 36 + nXta_Get(Me.ItemSheet, 10, 24 + nCnt)
        Next nCnt

        '帳票設定作成処理
        If RunDataOperation("hd1", n2Cla, 0) = False Then Exit Function

        '正常終了
        bHdm_Aax = True

    End Function

    ''' <summary>
    ''' Passes only the first block's order to the "hd2" master operation, with 1000 added to each
    ''' number, for example 1005 for original item 5.
    ''' </summary>
    Private Function bHdm_Mas(ByRef nRetErr As Integer, ByRef qRetErr As String) As Boolean
        'マスタファイル項目移動

        Dim nCnt As Integer = 0              '添字

        bHdm_Mas = False

        '項目移動用コードを格納
        ReDim LinkIntArray(37)

        '1行目
        For nCnt = 1 To 36
            LinkIntArray(nCnt) = 1000 + nXta_Get(Me.ItemSheet, 4, nCnt)
        Next nCnt

        'マスタ項目移動処理
        If RunDataOperation("hd2", n2Cla, 0) = False Then Exit Function

        '正常終了
        bHdm_Mas = True

    End Function

    ''' <summary>
    ''' Returns True only when all steps succeed. The settings, the header file and the redraw run
    ''' in that order, and the first failure skips the rest. The caption and the cursor are restored
    ''' on every path.
    ''' </summary>
    Private Function bHdm_Sve() As Boolean
        '保存処理

        Dim nRetErr As Integer = 0               'エラー種類
        Dim qRetErr As String = ""               'エラーテキスト
        Dim qCap As String = ""                  'キャプション

        bHdm_Sve = False

        'キャプションの置換え
        With Me.BottomLabel
            qCap = .Text
            ' The old caption is kept in qCap and put back at the end, whether or not the save
            ' succeeds.
            .Text = "現在、項目移動中です… （データ量により、かなりの長時間になります）"
        End With

        'カーソル変更
        With Me
            .Cursor = Cursors.WaitCursor
            ' Refresh paints the new caption and the wait cursor before the long work starts.
            .Refresh()
        End With

        'ヘッダー配置順序を、クリップボードに変換
        Call aHdm_SetDat()             'データをセット
        ' The sheet must be copied into Headers before LinkIntArray is built and the header file
        ' is saved.
        Call aZzc_ClpDiv()             '配置順序のデータ区切り文字を置換え

        '帳票設定作成処理
        If bHdm_Aax() = False Then
            'エラーメッセージ表示は関数内で処理

            '帳票設定ファイル(項目順)の書き込み
        ElseIf SaveData("hed", "", "") = False Then
            'エラーメッセージ表示は関数内で処理

            'マスタファイルの書き込み
        Else
            If MasterCheck.Checked = True Then
                ' The master step repeats until it succeeds or the user declines a retry;
                ' declining still lets the rest of the save complete and return True.
                Do While bHdm_Mas(nRetErr, qRetErr) = False
                    If My.Forms.RetryDialog.b_ErrRetry(nRetErr, "マスタ項目移動エラー", qRetErr) = False Then Exit Do
                Loop
            End If

            'ヘッダー情報の作成（配置順序・印字順序）
            Call FormatHeaders("all")                     'ヘッダー印字順序の作成

            '全帳票の再描画
            Call aZzc_Rfl(False)

            'データが変更されていない
            b2Chg = False

            'メッセージボックス設定
            If LocalSettings.DiaFinishChecked Then
                AppUtilities.q0Msg = "項目移動しました。"
                AppUtilities.q0Ttl = "■ 項目移動 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)       'OKボタンのみのメッセージボックス表示
            End If

            '正常終了
            bHdm_Sve = True
        End If


        'キャプションを元に戻す
        Me.BottomLabel.Text = qCap

        'カーソルを通常に戻す
        Me.Cursor = Cursors.Default

    End Function

End Class
