' Shows a member payment list in an ElTabelleSheet grid and records one month's payment per run:
' for each processed row it may add one to the count in column 8 and append a status-dependent
' mark (○, × or －) to that year's mark column, one character per month. Shown fills the grid
' through DataLoader mode 11 and bCst_Sve writes it back through mode 12. The form-level flag
' b2Chg tracks unsaved edits so that FormClosing can offer to save. Whole-sheet, checked-row and
' single-row processing all go through aCst_Prc, which runs command "z162" to choose what to apply
' before aCst_PrcNor changes the rows. AppUtilities.EventsEnabled is switched off while the grid
' is filled, so ValueChanged does not recompute remainders during loading.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.ElTabelleSheet

'+---------------------------------------------------+
'| 入金一覧                                          |
'+---------------------------------------------------+
''' <summary>
''' List of members with payment counts, a status, and one mark column per year holding one
''' character per month.
''' </summary>
Public Class DepositListForm

    '----- 定数
    Const z2FrmTtl As String = "入金一覧"                      ' フォームタイトル

    '----- ワークシート
    Const z2ColChk As Integer = 2 : Const z2ColNbr As Integer = 3 : Const z2ColFul As Integer = 6 : Const z2ColInn As Integer = 8 : Const z2ColRmn As Integer = 9 : Const z2ColSta As Integer = 10 : Const z2ColAdm As Integer = 16 : Const z2ColBik As Integer = 20 : Const z2ColIdz As Integer = 21 : Const z2ColMrk As Integer = 26 : Const z2SttMrk As Integer = 2016         ' ワークシートの列数

    '----- 状況
    Const z2StaNew As String = "新規" : Const z2StaRl1 As String = "仮解約１" : Const z2StaRx1 As String = "仮解約1" : Const z2StaRl2 As String = "仮解約２" : Const z2StaRx2 As String = "仮解約2" : Const z2StaRl3 As String = "仮解約３" : Const z2StaRx3 As String = "仮解約3" : Const z2StaRl4 As String = "仮解約４" : Const z2StaRx4 As String = "仮解約4" : Const z2StaRl0 As String = "責任回数外仮解約" : Const z2StaRvv As String = "復活" : Const z2StaRv0 As String = "責任回数外復活" : Const z2StaRtt As String = "保留" : Const z2StaCls As String = "施行消滅" : Const z2StaRls As String = "解約" : Const z2StaFul As String = "満期"

    '----- 入金状況
    Const z2MrkO As String = "○" : Const z2MrkX As String = "×" : Const z2MrkZ As String = "－"

    '----- 変数
    Dim b2Chg As Boolean = False                                         ' True=データに変更あり

    '+-----------------------------------------------+
    '| フォームをクローズする場合              |
    '+-----------------------------------------------+
    Private Sub DepositListForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '■----- 終了確認
        Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
            ' A result of -1 from the unload confirmation means save first; if the save fails the
            ' close is cancelled, so the unsaved grid stays open.
            Case -1
                If bCst_Sve() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            ' A result of 0 cancels the close outright; any other result closes without saving.
            Case 0
                e.Cancel = True
                Exit Sub
            Case Else
        End Select
        ' Cleared once the close goes ahead, whether the data was saved or discarded.
        b2Chg = False
    End Sub

    '+-----------------------------------------------+
    '| フォームロード                          |
    '+-----------------------------------------------+
    Private Sub DepositListForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid stays invisible until Shown has filled it and placed the cursor.
        GridSheet.Visible = False
        AppUtilities.a_FrmHid(Me)
        ' Sheet formats, frozen columns and form size are set here, before Shown loads any rows.
        aCst_Prp()
    End Sub

    '+-----------------------------------------------+
    '| フォームシェイブン                      |
    '+-----------------------------------------------+
    Private Sub DepositListForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' While this is False, GridSheet_ValueChanged returns at once, so the values written
        ' during loading do not overwrite column 9.
        AppUtilities.EventsEnabled = False                               ' イベントを抑止
        ' The year mark columns are unhidden before loading, so every year from 2016 up to the
        ' current one is visible.
        aCst_SetCon()                                                    ' 画面表示条件をセット

        '■----- スプレッドシートへデータをセット
        If DataLoader.ProcessClipboard(11, GridSheet, z2ColIdz, "", "") = False Then
            ' A failed load closes the form; FormClosing still runs its confirmation with b2Chg
            ' unchanged.
            Me.Close()
        Else
            With GridSheet
                .Visible = True                                          ' 表示
                .Focus()
                ' Puts the cursor on row 1, column 1.
                SheetHelper.MoveActive(GridSheet, 1, 1)                  ' 所定のセルに移動
            End With
            AppUtilities.a_FrmCtr(Me, False)
        End If
        ' From here on, user edits to column 8 recompute column 9 through GridSheet_ValueChanged.
        AppUtilities.EventsEnabled = True                                ' イベントを許可
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub

#Region "フォーム コントロールイベント"
    '+-----------------------------------------------+
    '| 全体処理                                      |
    '+-----------------------------------------------+
    Private Sub BtnAll1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAll1.Click
        ' Kind 1 processes every row of the sheet.
        aCst_Prc(1)
    End Sub

    '+-----------------------------------------------+
    '| 選択分処理                                    |
    '+-----------------------------------------------+
    Private Sub BtnChk1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChk1.Click
        ' Kind 2 processes only rows whose checkbox in column 2 is on.
        aCst_Prc(2)
    End Sub

    '+-----------------------------------------------+
    '| 閉じる                                       |
    '+-----------------------------------------------+
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    '+-----------------------------------------------+
    '| 検索                                       |
    '+-----------------------------------------------+
    Private Sub BtnFnd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFnd1.Click
        aCst_Fnd()
    End Sub

    '+-----------------------------------------------+
    '| マーク編集開始                                       |
    '+-----------------------------------------------+
    Private Sub MarkStartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkStartButton.Click
        ' Unlocks the mark columns of the active row for direct editing.
        aCst_MrkEdt(1)
    End Sub

    '+-----------------------------------------------+
    '| マーク編集終了                                       |
    '+-----------------------------------------------+
    Private Sub MarkEndButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkEndButton.Click
        ' Locks the mark columns of whichever row is active when this button is clicked.
        aCst_MrkEdt(2)
    End Sub

    '+-----------------------------------------------+
    '| 全チェックオフ                                |
    '+-----------------------------------------------+
    Private Sub BtnOff1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOff1.Click
        ' Kind 2 clears the checkbox in column 2 on every row.
        aCst_ChkAll(2)
    End Sub

    '+-----------------------------------------------+
    '| 全チェックオン                                |
    '+-----------------------------------------------+
    Private Sub BtnOnn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOnn1.Click
        ' Kind 1 ticks the checkbox in column 2 on every row.
        aCst_ChkAll(1)
    End Sub

    '+-----------------------------------------------+
    '| 簡易印刷                                       |
    '+-----------------------------------------------+
    Private Sub BtnPrn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrn1.Click
        aCst_Prn()
    End Sub

    '+-----------------------------------------------+
    '| 並べ替え                                       |
    '+-----------------------------------------------+
    Private Sub BtnSrt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSrt1.Click
        aCst_Srt()
    End Sub

    '+-----------------------------------------------+
    '| 保存                                       |
    '+-----------------------------------------------+
    Private Sub BtnSve1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
        ' The result is only parked in DummyFlag; bCst_Sve reports success itself.
        AppUtilities.DummyFlag = bCst_Sve()
    End Sub
#End Region

#Region "スプレッドシートコントロールイベント"
    '+-----------------------------------------------+
    '| GridSheet_CellNotify                          |
    '+-----------------------------------------------+
    Private Sub GridSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles GridSheet.CellNotify
        Dim bXtaChg As Boolean = False : Dim bXtaCh2 As Boolean = False : Dim bXtaCh3 As Boolean = False
        ' The helper may set b2Chg and report a change through bXtaChg.
        SheetHelper.OnCellNotify(GridSheet, e, 1, b2Chg, bXtaChg, bXtaCh3)
        ' When a change is reported, only the active row is processed (kind 3).
        If bXtaChg = True Then aCst_Prc(3)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_ColumnWidthChanged                  |
    '+-----------------------------------------------+
    Private Sub GridSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles GridSheet.ColumnWidthChanged
        ' Column width changes are handed to the shared sheet helper.
        SheetHelper.aXta_ColWid(GridSheet)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_GotFocus                            |
    '+-----------------------------------------------+
    Private Sub GridSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridSheet.GotFocus
        SheetHelper.OnGotFocus(GridSheet)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_KeyDown                             |
    '+-----------------------------------------------+
    Private Sub GridSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridSheet.KeyDown
        Dim bCel As Boolean = False : Dim bVew As Boolean = False
        ' Mode 11 is the same operation mode that aCst_Prp stores in nOprMod.
        SheetHelper.aXta_KeyDwn(GridSheet, e, 11, bCel, bVew)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_KeyPress                            |
    '+-----------------------------------------------+
    Private Sub GridSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridSheet.KeyPress
        Dim bXtaChg As Boolean = False
        ' The key-press helper receives b2Chg, so typing can mark the data as changed.
        SheetHelper.aXta_KeyPrs(e, b2Chg)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_KeyUp                               |
    '+-----------------------------------------------+
    Private Sub GridSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridSheet.KeyUp
        SheetHelper.aXta_KeyUpp(GridSheet, e)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_LeaveCell                           |
    '+-----------------------------------------------+
    Private Sub GridSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles GridSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(GridSheet)
    End Sub

    '+-----------------------------------------------+
    '| GridSheet_ValueChanged                        |
    '+-----------------------------------------------+
    Private Sub GridSheet_ValueChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ValueChangedEventArgs) Handles GridSheet.ValueChanged
        ' The handler does nothing while events are suppressed, for example during the load in
        ' Shown.
        If AppUtilities.EventsEnabled = False Then Exit Sub
        Dim n2Sa As Integer = 0 : Dim n2Row As Integer = 0
        ' Event positions are zero-based, so 1 is added before comparing with the one-based column
        ' constants.
        Select Case e.Position.Column + 1
            Case z2ColInn                                                ' 入中欄（8）が変更されたとき
                n2Row = e.Position.Row + 1
                Dim n2Fl As Integer = SheetHelper.nXta_Get(GridSheet, z2ColFul, n2Row) : Dim n2In As Integer = SheetHelper.nXta_Get(GridSheet, z2ColInn, n2Row)
                ' The remainder is the full count minus the entered count; for example, 120 in
                ' column 6 and 30 in column 8 put 90 into column 9.
                n2Sa = n2Fl - n2In                                       ' 入中（8）を満中数量（6）から引く
                SheetHelper.aXta_SetTxt(GridSheet, z2ColRmn, n2Row, n2Sa.ToString, 1) ' 残数（9）に設定
        End Select
    End Sub
#End Region

#Region "メソッド"
    '+-----------------------------------------------+
    '| チェックボックス一括チェックオン／オフ        |
    '+-----------------------------------------------+
    '   引数  nKnd:               1=チェックオン    2=チェックオフ          |
    '+-----------------------------------------------+
    Private Sub aCst_ChkAll(ByVal nKnd As Integer)
        Const n3ColWor As Integer = z2ColChk
        With GridSheet                                                   ' [GridSheet]をWITH
            ' Range takes zero-based (column, row, column, row): n3ColWor - 1 = 1 is column 2, and
            ' rows 0 to MaxRows - 1 cover the whole sheet.
            .CellRange = New Range(n3ColWor - 1, 0, n3ColWor - 1, .MaxRows - 1)
            Select Case nKnd
                Case 1
                    ' 1 means checked and 0 unchecked; aCst_PrcNor reads this column back with
                    ' bXta_Get in kind 2.
                    .CellValue = 1
                Case 2
                    .CellValue = 0
            End Select
        End With
    End Sub

    '+-----------------------------------------------+
    '| 検索                                      |
    '+-----------------------------------------------+
    '   （見つかった場合 選択セルが移動）
    '+-----------------------------------------------+
    Private Sub aCst_Fnd()
        Dim b2Fnd As Boolean = False
        Dim nCmpRow As Integer = 0
        Dim nFndRow As Integer = 0
        Dim nSttRow As Integer = 0
        Dim nMaxRow As Integer = 0
        Dim s2Cel As String = ""                                         ' 特定セルをはじめ いろいろなセルをセット
        Dim s2Fnd As String = TxtFnd1.Text.Trim                          ' 検索文字列

        '■----- 所定の列と行を順に比較する
        With GridSheet                                                   ' [GridSheet]をWITH
            ' Redraw is off during the scan, and turned on again only after the cursor has moved.
            .Redraw = False
            nMaxRow = .MaxRows
            ' Search starts on the row after the active one; the active row itself is tested last.
            nSttRow = .ActivePosition.Row + 1
            nFndRow = nSttRow
            ' For example, with 5 rows and row 4 active, rows are compared in the order 5, 1, 2,
            ' 3, 4.
            nCmpRow = nSttRow + 1
            Do
                ' Past the last row the search wraps to row 1.
                If nCmpRow > nMaxRow Then nCmpRow = 1                    ' いちばん下に達したときは いちばん上を対象にする
                ' Reads the text of columns 3 through 20 of the row as a single string to search.
                s2Cel = SheetHelper.GetClipboardText(GridSheet, z2ColNbr, nCmpRow, z2ColBik, nCmpRow, 1)   ' 特定セル内容を取り出し s2Celにセット
                ' The first row whose text contains the search string ends the loop and becomes
                ' the target row.
                If InStr(s2Cel, s2Fnd) > 0 Then b2Fnd = True : nFndRow = nCmpRow : Exit Do
                ' Reaching the start row again means the whole sheet has been tried once.
                If nCmpRow = nSttRow Then Exit Do
                nCmpRow += 1
            Loop

            '■----- 後始末
            If b2Fnd = False Then
                ' A failed search shows a message, and the cursor then returns to the row it
                ' started from.
                AppUtilities.q0Msg = "検索で合致データがありません。" : AppUtilities.q0Ttl = "■ 検索 ■" : AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            End If
            .Focus()
            ' Moves to column 1 of the found row, or of the start row if nothing matched.
            SheetHelper.MoveActive(GridSheet, 1, nFndRow)                ' 所定のセルに移動
            .Redraw = True
        End With
    End Sub

    '+-----------------------------------------------+
    '| マーク編集                                    |
    '+-----------------------------------------------+
    '   引数  nKnd:                  1=編集開始       2=編集終了        |
    '+-----------------------------------------------+
    Private Sub aCst_MrkEdt(ByVal nKnd As Integer)
        Dim n2Row As Integer = 0
        Const n2ColWor As Integer = z2ColMrk
        Dim n2ClrOff As Drawing.Color = Drawing.Color.WhiteSmoke    ' 編集不可時
        ' Yellow marks cells that are open for editing; WhiteSmoke marks them locked again.
        Dim n2ClrOnn As Drawing.Color = Drawing.Color.Yellow        ' 編集モード開始時
        If nKnd = 1 Then                                                 ' 編集開始のときは
            MarkStartButton.Enabled = False : MarkEndButton.Enabled = True
        Else                                                             ' 編集終了のときは
            MarkStartButton.Enabled = True : MarkEndButton.Enabled = False
        End If
        With GridSheet                                                   ' [GridSheet]をWITH
            ' Both start and end act on the row that is active at the moment of the click.
            n2Row = .ActivePosition.Row + 1
            Select Case nKnd
                Case 1                                                   ' 編集開始のときは
                    ' Zero-based column 25 is column 26, the 2016 mark column; the range runs to
                    ' the last column of the sheet.
                    .CellRange = New Range(25, n2Row - 1, .MaxColumns - 1, n2Row - 1)
                    .CellEnabled = True
                    .CellBackColor = n2ClrOnn
                    ' The IME is switched on for the unlocked mark cells.
                    .CellImeMode = Windows.Forms.ImeMode.On
                    .Focus()
                    ' The cursor goes to that row's 2016 mark column.
                    SheetHelper.MoveActive(GridSheet, n2ColWor, n2Row)   ' 所定のセルに移動
                Case Else                                                ' 編集終了のときは
                    ' Ending covers the same column span, so only the row active now is locked and
                    ' greyed.
                    .CellRange = New Range(25, n2Row - 1, .MaxColumns - 1, n2Row - 1)
                    .CellEnabled = False
                    .CellBackColor = n2ClrOff
            End Select
        End With
    End Sub

    '+-----------------------------------------------+
    '| 所定処理を実行する                            |
    '+-----------------------------------------------+
    '  引数   nKnd:全体処理＝ 1, 選択分処理＝2, 単行処理＝ 3   |
    '+-----------------------------------------------+
    Private Sub aCst_Prc(ByVal nKnd As Integer)
        Dim b2IdxMrk As Boolean = False : Dim b2IdxNum As Boolean = False

        ' Kind becomes 10 + nKnd (11, 12 or 13), and the four flags are reset before command
        ' "z162" runs.
        SheetHelpers.Z16State.Kind = z2ColSta + nKnd : SheetHelpers.Z16State.bNorNum = False : SheetHelpers.Z16State.NormalMark = False : SheetHelpers.Z16State.bCorNum = False : SheetHelpers.Z16State.CorrectMark = False : DialogLauncher.RunCommand("z162", "")
        ' Only Kind 20 to 22 is handled, so nothing happens unless the command changes Kind; only
        ' 21 leads to processing, while 20 and 22 do nothing here.
        Select Case SheetHelpers.Z16State.Kind
            Case 20
            Case 21                                                      ' 行処理
                ' bNorNum selects adding to the count, and NormalMark selects writing the month
                ' mark.
                If SheetHelpers.Z16State.bNorNum = True Then b2IdxNum = True
                If SheetHelpers.Z16State.NormalMark = True Then b2IdxMrk = True
                ' With neither option chosen there is nothing to do, so processing is skipped.
                If SheetHelpers.Z16State.bNorNum = False And SheetHelpers.Z16State.NormalMark = False Then Exit Sub
                ' The original kind (1, 2 or 3) is passed on to choose which rows aCst_PrcNor
                ' visits.
                aCst_PrcNor(nKnd, b2IdxNum, b2IdxMrk)                    ' 行処理を実行
            Case 22
        End Select
    End Sub

    '+-----------------------------------------------+
    '| 行処理を実行する                              |
    '+-----------------------------------------------+
    '   引数  nKnd:全体処理なら 1, 選択分処理なら 2, 単行処理なら 3
    '         bAddNum:カウントを加算なら True,
    '         　　　　　　　　　　　  カウントを加算しないなら False
    '         bAddMrk:マークを加算なら True,
    '         　　　　　　　　　　　  マークを加算しないなら False      |
    '+-----------------------------------------------+
    Private Sub aCst_PrcNor(ByVal nKnd As Integer, _
                        ByVal bAddNum As Boolean, ByVal bAddMrk As Boolean)
        Dim b2Sta As Boolean = False                                    ' 状況一致のとき
        Dim n2Idx As Integer = 0 : Dim n2Mon As Integer = 0 : Dim n2Yyy As Integer = 0 : Dim n2Row As Integer = 0 : Dim n2Stp As Integer = 0 : Dim n2Sto As Integer = 0 : Dim n2Cnt As Integer = 0
        Dim s2Mrk As String = ""                                        ' マーク
        Dim s2Now As String = ""                                        ' 入会日
        Dim s2Sta As String = ""                                        ' 状況

        '■----- 処理年月（前月）を確認し、いいえ の場合は、処理を中止
        With Now
            ' The target month is the month before today; January wraps to December of the
            ' previous year, so January 2025 becomes 2024 and month 12.
            n2Yyy = .Year
            Select Case .Month
                Case 2 To 12                                             ' 対象月が2月以降のとき
                    n2Mon = .Month - 1
                Case Else                                                ' 対象月が1月のとき
                    n2Yyy -= 1
                    n2Mon = 12
            End Select
        End With
        AppUtilities.q0Msg = n2Yyy.ToString & "年" & n2Mon.ToString & "月の入金処理を実行します。" & vbCrLf & vbCrLf & _
                      "もし 処理年月が異なる場合は、処理せずに 弊社にご連絡ください。" & vbCrLf & vbCrLf & _
                      "よろしいですか？"
        AppUtilities.q0Ttl = "■ 入金処理 ■"

        ' Any answer other than 1 stops here, before the grid is touched.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

        ' One column per year, starting at column 26 for 2016; for example, 2024 gives 26 + 8 =
        ' 34.
        n2Idx = z2ColMrk + (n2Yyy - z2SttMrk)                           ' マークを書き込む列

        '■----- 所定の列と行を順に比較する
        With GridSheet                                                   ' [GridSheet]をWITH
            .Redraw = False
            Select Case nKnd
                Case 3
                    ' Kind 3 visits only the active row.
                    n2Stp = .ActivePosition.Row + 1
                    n2Sto = n2Stp
                Case Else
                    ' Kinds 1 and 2 visit every row; kind 2 filters rows inside the loop.
                    n2Stp = 1 : n2Sto = .MaxRows
            End Select
            For n2Row = n2Stp To n2Sto
                Select Case nKnd
                    Case 2                                               ' 選択分処理（チェック行のみ）
                        ' For kind 2 a row counts only when its column 2 checkbox is on.
                        b2Sta = SheetHelper.bXta_Get(GridSheet, z2ColChk, n2Row)
                    Case Else
                        b2Sta = True
                End Select
                If b2Sta = True Then                                     ' line item is matched.
                    ' The status in column 10 is read even when no count is added, because it also
                    ' decides the mark.
                    .CellPosition = New Position(z2ColSta - 1, n2Row - 1) : s2Sta = .CellText
                    If bAddNum = True Then                               ' カウントを加算するときは
                        Select Case s2Sta
                            ' Only rows whose status is blank, z2StaNew, z2StaRvv or z2StaRv0 get
                            ' their count raised; all other statuses leave column 8 as it is.
                            Case "", z2StaNew, z2StaRvv, z2StaRv0        ' 新規・空欄・復活
                                ' The count is parsed from the cell text with n_Cchg, raised by
                                ' one and written back as text.
                                .CellPosition = New Position(z2ColInn - 1, n2Row - 1) : n2Cnt = AppUtilities.n_Cchg(.CellValue.ToString)
                                .CellValue = (n2Cnt + 1).ToString
                        End Select
                    End If
                    If bAddMrk = True Then                               ' マークを加算するときは
                        Select Case n2Mon
                            Case 1
                                ' A January run starts an empty string, so anything already in the
                                ' cell is replaced by the single new mark.
                                s2Now = ""
                            Case Else
                                ' For any other month, the new mark is appended to the existing
                                ' text of the year cell.
                                s2Now = SheetHelper.qXta_Get(GridSheet, n2Idx, n2Row, 1, False)   ' 入会月
                                If s2Now = "" Then
                                    ' An empty cell is padded first, so the mark lands on its
                                    ' month's position: for month 4, three full-width spaces come
                                    ' before it.
                                    s2Now = qCst_MrkNew(n2Mon)
                                End If
                        End Select
                        Select Case s2Sta
                            ' Statuses z2StaRl1 to z2StaRx4, z2StaRl0 and z2StaRtt get the × mark.
                            Case z2StaRl1, z2StaRx1, z2StaRl2, z2StaRx2, z2StaRl3, z2StaRx3, z2StaRl4, z2StaRx4, z2StaRl0, _
                                    z2StaRtt
                                s2Mrk = z2MrkX
                            ' z2StaRls, z2StaCls and z2StaFul get the － mark.
                            Case z2StaRls, z2StaCls, z2StaFul
                                s2Mrk = z2MrkZ
                            ' Every other status, blank included, gets the ○ mark.
                            Case Else
                                s2Mrk = z2MrkO
                        End Select
                        ' The mark is appended without checking the text length, so a second run
                        ' for the same month adds another character.
                        SheetHelper.aXta_SetTxt(GridSheet, n2Idx, n2Row, s2Now & s2Mrk, 1) ' 所定の項目に設定
                    End If
                End If
            Next
            .Redraw = True
        End With
        ' The data is marked changed once the run is confirmed, even if no row qualified.
        b2Chg = True
    End Sub

    '+-----------------------------------------------+
    '| 簡易印刷を実行する                            |
    '+-----------------------------------------------+
    Private Sub aCst_Prn()
        AppUtilities.q0Msg = "表左部の印刷を実行します。" & vbCrLf & vbCrLf & "よろしいですか？"
        AppUtilities.q0Ttl = "■ 簡易印刷 ■"
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Sub

        With GridSheet
            With (.Document.DefaultPageSettings.Margins)
                ' Printing margins are in hundredths of an inch, so 15 is 0.15 inch on every side.
                .Left = 15 : .Top = 15 : .Right = 15 : .Bottom = 15
            End With
            .Document.DefaultPageSettings.Landscape = True
            .PrintBlackWhite = True
            ' Zero-based columns 2 to 19 are columns 3 to 20, the left part of the table, for all
            ' rows.
            .PrintRange = New Range() {New Range(2, 0, 19, .MaxRows - 1)}
            .CustomPrintPage = True
            .PrintAutoFit = True
            ' Printing starts at once, in landscape and black and white, after the confirmation.
            .Document.Print()
        End With
    End Sub

    '+----------------------------------------------+
    '| フォームのプロパティ設定メソッド             |
    '+----------------------------------------------+
    Private Sub aCst_Prp()
        Dim n2Col As Integer = 0 : Dim n2Scrn1 As Integer = 0 : Dim n2Scrn2 As Integer = 0
        SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)   ' フォームプロパティをセット

        '■----- スプレッドシートのプロパティをセット
        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))    ' 共通部品変数をセット
        ' Operation mode 11 with cell editing off gives single-cell selection.
        SheetHelper.CurrentSettings.nOprMod = 11 : SheetHelper.CurrentSettings.CellEditEnabled = False                   ' 単一セル選択に設定
        ' The row count is taken from the grid on DialogLauncher.ListWindow, not from this form's
        ' grid.
        SheetHelper.CurrentSettings.bResizeCol = True : SheetHelper.CurrentSettings.nScrBar = 5 : SheetHelper.CurrentSettings.BorderStyleIndex = 2 : SheetHelper.CurrentSettings.nRowS = DialogLauncher.ListWindow.GridSheet.MaxRows  ' 印刷時枠スタイル＝点線（2）用にセット
        SheetHelper.InitializeSheet(GridSheet)                           ' シート初期化
        ' Only columns 1 to 20 get explicit formats; columns not listed keep the defaults from
        ' InitializeSheet.
        For n2Col = 1 To z2ColBik
            Select Case n2Col
                Case 5, 12, 14                                           ' 左から 5, 12, 14番目のとき
                    SheetHelper.aXta_FmtTxt(GridSheet, n2Col, -1, False, 60, False)   ' テキスト型に設定
                Case 11, 13, 20                                          ' 左から 11, 13, 20番目のとき
                    SheetHelper.aXta_FmtTxt(GridSheet, n2Col, -1, True, 60, False)    ' テキスト型に設定
                Case 8
                    ' Column 8, the count that aCst_PrcNor raises and ValueChanged reads, is a
                    ' numeric cell limited to 0 to 999.
                    SheetHelper.aXta_FmtNum(GridSheet, n2Col, -1, True, False, 3, 0, 0D, 999D, True, False, True, 1)
            End Select
        Next
        ' Odd and even rows get the two AppData edit colours.
        SheetHelper.aXta_RowClr(GridSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2) ' 行単位の色付け（奇数行  偶数行）
        With GridSheet
            ' The first 11 columns stay in place while the year columns scroll.
            .FreezeColumns = 11                                          ' 最初の 11列の幅の固定
            .Dock = System.Windows.Forms.DockStyle.Fill                  ' [GridSheet]のシートがフォーム一杯に広がるようにする
            ' Columns here is zero-based, so index z2ColBik (20) is the column the constants
            ' number 21 (z2ColIdz); it is hidden unless b_Dev returns True.
            If AppUtilities.b_Dev() = False Then .Columns(z2ColBik).Hidden = True
        End With
        BottomLabel.Text = "全体処理／選択分処理／個別処理 のいずれかで、処理を実行してください。"

        '■----- スクリーンサイズに応じた大きさを取得
        AppUtilities.a_ScreenSiz(1, n2Scrn1, n2Scrn2)
        With Me
            .MinimumSize = New System.Drawing.Size(910, 600)
            ' The form takes 95% of each dimension; for example, 1920×1080 gives 1824×1026, with a
            ' floor of 910×600.
            .Width = CInt(n2Scrn1 * 0.95)
            .Height = CInt(n2Scrn2 * 0.95)
        End With
    End Sub

    '+-----------------------------------------------+
    '| setting screen condition                    |
    '+-----------------------------------------------+
    Private Sub aCst_SetCon()
        Dim n2YenIdx As Integer = 0 : Dim n2ColWdt As Integer = 0
        Dim n2Year As Integer = Now.Year

        ' The sort choice is reset to its first entry, which aCst_Srt handles under Case Else.
        SortComboBox.SelectedIndex = 0
        With GridSheet
            ' Zero-based column 25 is the 2016 mark column; its width is used for each year column
            ' that gets unhidden.
            n2ColWdt = .Columns(25).Width
            n2YenIdx = z2ColMrk + (n2Year - z2SttMrk)
            ' The loop runs through the one-based year columns after 2016 up to the current year;
            ' in 2024 that is columns 27 to 34, or zero-based 26 to 33.
            For n2Col As Integer = 27 To n2YenIdx
                With .Columns(n2Col - 1)
                    ' Columns that are already visible keep their current width.
                    If .Hidden = True Then
                        .Width = n2ColWdt
                        .Hidden = False
                    End If
                End With
            Next
        End With
    End Sub

    '+-----------------------------------------------+
    '| ソートする                              |
    '+-----------------------------------------------+
    Private Sub aCst_Srt()
        ' SelectedIndex is zero-based, so the first entry becomes 1 and falls into Case Else.
        Dim n2Idx As Integer = SortComboBox.SelectedIndex + 1     ' 選択された行を表すインデックス(1から)
        Dim n2Itm As Integer = 0 : Dim n2Odr As Integer = 0
        ' Each entry pair chooses the same sort column, differing only in sort order 0 or 1.
        Select Case n2Idx
            Case 2      : n2Itm = z2ColBik : n2Odr = 0
            Case 3      : n2Itm = 2        : n2Odr = 1
            Case 4      : n2Itm = 2        : n2Odr = 0
            Case 5      : n2Itm = 15       : n2Odr = 1
            Case 6      : n2Itm = 15       : n2Odr = 0
            Case 7      : n2Itm = 9        : n2Odr = 1
            Case 8      : n2Itm = 9        : n2Odr = 0
            Case Else   : n2Itm = z2ColBik : n2Odr = 1
        End Select
        ' Sorts by a single key on the chosen column; the order value is cast directly to the
        ' SortOrder enum.
        GridSheet.Sort(New GrapeCity.Win.ElTabelleSheet.SortItem() _
                     {New SortItem(n2Itm, False, CType(n2Odr, GrapeCity.Win.ElTabelleSheet.SortOrder))})

    End Sub

    '+-----------------------------------------------+
    '| 保存する                                  |
    '+-----------------------------------------------+
    Private Function bCst_Sve() As Boolean
        Dim s2Stk As String = ""
        ' A wait message is shown and the bottom label is replaced for the duration of the save.
        SheetHelpers.aZzc_Msg(True, "しばらくお待ちください…")
        With BottomLabel
            ' The current label text is kept so it can be put back after the save, whatever the
            ' outcome.
            s2Stk = .Text
            .Text = "しばらくお待ちください… （データ数が多いと、保存処理に 長時間かかります）"
            .Refresh()
        End With

        '■----- データを書き込む
        If DataLoader.ProcessClipboard(12, GridSheet, z2ColIdz, "", "") = True Then
            ' On success the form's unsaved flag is cleared and the shared Z16State.Changed flag
            ' is set.
            b2Chg = False : SheetHelpers.Z16State.Changed = True
            If DataLoader.LocalSettings.DiaFinishChecked = True Then
                AppUtilities.q0Msg = "保存しました。" : AppUtilities.q0Ttl = "■ ファイル保存 ■" : AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
            End If
            ' On failure the function returns the default False, which makes FormClosing cancel
            ' the close.
            bCst_Sve = True
        End If
        ' The message is switched off and the label restored on both success and failure.
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
        With BottomLabel
            .Text = s2Stk
            .Refresh()
        End With
    End Function

    '+-----------------------------------------------+
    '| mark line for new.                          |
    '+-----------------------------------------------+
    Private Function qCst_MrkNew(ByVal nMonth As Integer) As String
        Dim n2Mon As Integer = 0 : Dim s2Mrk As String = ""
        Const s2Spc As String = "　"                       ' 全角のスペースを設定
        ' Adds one full-width space for each month before nMonth: nMonth 1 gives an empty string
        ' and nMonth 4 gives three spaces.
        For n2Mon = 1 To nMonth - 1
            s2Mrk &= s2Spc
        Next
        Return s2Mrk
    End Function
#End Region

End Class
