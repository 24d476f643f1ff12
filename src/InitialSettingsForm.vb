' Shows the program's initial settings on four ElTabelle grids and a body text box, tracks whether
' anything was edited, and writes the values back on save. On Load the sheets and form are hidden,
' the sheet layouts are built (aIni_Prp, then aIni_PrpXta), and tabs, rows and columns are hidden
' by feature flags (aIni_Edi). On Shown the values are loaded (aIni_SetCon) and the sheets are
' revealed. Key presses, cell notifications and the folder picker raise the shared flag b2Chg. The
' save button and the close prompt both go through bIni_Sve, which reads the grids back
' (aIni_SetDat), refreshes the main and list windows, and saves three data sets. The 1-origin row
' numbers used in aIni_SetCon must match the ones in aIni_SetDat row for row.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet

''' <summary>
''' ■ 初期値設定 ■
''' </summary>
''' <remarks>クラス構造体／オブジェクト名の前の文字の意味
''' a_ ::: private sub
''' </remarks>
Partial Public Class InitialSettingsForm

#Region " 宣言部 "

    ''' <summary>
    ''' Title passed to ApplyFormStyle in aIni_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "初期値設定"                       ' このウインドウのタイトル
    ''' <summary>
    ''' Minimum height and width (600 by 820) are applied as MinimumSize in aIni_Prp, so the user
    ''' cannot shrink the window below that.
    ''' </summary>
    Private Const z2FrmMinHei As Integer = 600
    Private Const z2FrmMinWid As Integer = 820
    ''' <summary>
    ''' Unsaved-edit flag for the whole form. Key presses, cell notifications and aIni_Btn set it; a
    ''' successful bIni_Sve or a close that goes ahead clears it. FormClosing passes it to the save
    ''' prompt.
    ''' </summary>
    Private b2Chg As Boolean = False                                      ' 変更があったか


#End Region

#Region " InitialSettingsForm_FormClosing InitialSettingsForm_Load InitialSettingsForm_Shown 保存確認／ウィンドウ配置／ウィンドウのプロパティ設定／ウィンドウのオブジェクト設定 "

    ''' <summary>
    ''' Asks whether to save before the window closes. The prompt gets the current b2Chg.
    ''' </summary>
    Private Sub InitialSettingsForm_FormClosing(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                            Handles Me.FormClosing

        ' ████████████████████████████████
        ' データ保存
        ' ████████████████████████████████

        Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
            ' A result of -1 saves first; if the save fails, the close is cancelled and b2Chg
            ' stays set.
            Case -1                                                       ' [保存]
                If bIni_Sve() = False Then e.Cancel = True : Exit Sub
            ' A result of 0 cancels the close with nothing saved.
            Case 0                                                        ' [キャンセル]
                e.Cancel = True
                Exit Sub
        End Select

        ' Any other prompt result falls through to here, so the window closes and the flag is
        ' dropped without saving.
        b2Chg = False                                                     ' 変更フラグオフ

    End Sub

    ''' <summary>
    ''' First setup stage. It builds the grids while they and the form are hidden, so the user never
    ''' sees half-configured sheets.
    ''' </summary>
    Private Sub InitialSettingsForm_Load(ByVal sender As Object, _
                          ByVal e As EventArgs) _
                          Handles Me.Load


        ' ████████████████████████████████
        ' 初期処理
        ' ████████████████████████████████

        LocalSheet.Visible = False : ClassSheet.Visible = False : GroupSheet.Visible = False : MailSheet.Visible = False   ' スプレッド裏に隠す
        ' The sheets are hidden on the line above and revealed again in the Shown handler after
        ' their values are filled in.
        AppUtilities.a_FrmHid(Me)                                         ' ウィンドウを隠す
        ' Must run before aIni_Edi, because aIni_Edi hides rows and columns of the sheets that
        ' aIni_PrpXta creates here.
        aIni_Prp()                                                        ' ウィンドウのプロパティ設定
        ' Applies the feature-dependent visibility to the now-built sheets and tabs.
        aIni_Edi()                                                        ' オプション対応

    End Sub

    ''' <summary>
    ''' Second setup stage, after the form is on screen: fills in the values, then reveals the
    ''' sheets in the reverse order of hiding them.
    ''' </summary>
    Private Sub InitialSettingsForm_Shown(ByVal sender As Object, _
                           ByVal e As EventArgs) _
                           Handles Me.Shown

        ' ████████████████████████████████
        ' 初期処理２
        ' ████████████████████████████████

        aIni_SetCon()                                                     ' 画面項目初期表示
        ' The sheets become visible only after aIni_SetCon has loaded every value.
        MailSheet.Visible = True : GroupSheet.Visible = True : ClassSheet.Visible = True : LocalSheet.Visible = True   ' スプレッド隠し解除
        SettingsTabs.Focus()                                              ' フォーカス設定
        AppUtilities.a_FrmCtr(Me, False)                                  ' ウィンドウを中央表示
        ' Called with False once loading and display are done.
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")          ' メッセージ表示

    End Sub

#End Region

#Region " 閉じる：BtnClo1_Click ツールチップヘルプ：HelpButton_Click 保存：BtnSve1_Click "

    ''' <summary>
    ''' Closing this way goes through FormClosing, so unsaved edits still get the save prompt.
    ''' </summary>
    Private Sub BtnClo1_Click(ByVal sender As Object, _
                                       ByVal e As EventArgs) _
                                       Handles BtnClo1.Click

        ' ████████████████████████████████
        ' 閉じる
        ' ████████████████████████████████

        Me.Close()                                                        ' このウィンドウを閉じる

    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, _
                                      ByVal e As EventArgs) _
                                      Handles HelpButton.Click

        ' ████████████████████████████████
        ' ツールチップヘルプ
        ' ████████████████████████████████

        SheetHelpers.ShowHelpTopic(Me, "ini1")                            ' ＨＴＭＬヘルプ表示

    End Sub

    ''' <summary>
    ''' Saves without closing. The result is stored in a shared dummy, so a failed save simply
    ''' leaves the form open with b2Chg still set.
    ''' </summary>
    Private Sub BtnSve1_Click(ByVal sender As Object, _
                              ByVal e As EventArgs) _
                              Handles BtnSve1.Click

        ' ████████████████████████████████
        ' 保存
        ' ████████████████████████████████

        AppUtilities.DummyFlag = bIni_Sve()                               ' データ保存

    End Sub

#End Region

#Region " 入力制限 "

    Private Sub BodyTextBox_GotFocus(ByVal sender As Object, _
                            ByVal e As EventArgs) _
                            Handles BodyTextBox.GotFocus

        ' ████████████████████████████████
        ' 入力時反転
        ' ████████████████████████████████

        AppUtilities.a_TxtRev(BodyTextBox)                                ' 入力時文字列反転

    End Sub
    Private Sub BodyTextBox_KeyDown(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.KeyEventArgs) _
                       Handles BodyTextBox.KeyDown

        ' ████████████████████████████████
        ' カーソルキーで移動
        ' ████████████████████████████████

        AppUtilities.a_TxtF02(BodyTextBox, e)                             ' カーソルキーで移動

    End Sub

    ''' <summary>
    ''' Any character key typed in the body text box marks the form as changed, even if the text
    ''' ends up the same.
    ''' </summary>
    Private Sub BodyTextBox_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles BodyTextBox.KeyPress

        ' ████████████████████████████████
        ' データチェック
        ' ████████████████████████████████

        b2Chg = True                                                      ' 変更フラグオン

    End Sub

    ''' <summary>
    ''' The sheet, the event data, the form's change flag and two local flags are passed to the
    ''' shared helper. Unlike LocalSheet's handler, this one does not read b1Fnd afterwards.
    ''' </summary>
    Private Sub ClassSheet_CellNotify(ByVal sender As Object, _
                    ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
                    Handles ClassSheet.CellNotify

        ' ████████████████████████████████
        ' データ変更検知
        ' ████████████████████████████████

        Dim b1Fnd As Boolean = False
        Dim b2Skd As Boolean = False
        Dim bMap As Boolean = False

        ' The three other sheets call the same helper with the same arguments; only LocalSheet
        ' acts on the result.
        SheetHelper.OnCellNotify(ClassSheet, e, 1, b2Chg, b1Fnd, bMap)    ' データ変更検知

    End Sub

    ''' <summary>
    ''' Column width changes on any of the four sheets go to the same helper.
    ''' </summary>
    Private Sub ClassSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ClassSheet.ColumnWidthChanged

        ' ████████████████████████████████
        ' 列幅の変更
        ' ████████████████████████████████

        SheetHelper.aXta_ColWid(ClassSheet)                               ' 列幅の変更

    End Sub

    Private Sub ClassSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClassSheet.GotFocus

        ' ████████████████████████████████
        ' フォーカスを取得した時
        ' ████████████████████████████████

        SheetHelper.OnGotFocus(ClassSheet)                                ' フォーカスを取得した時

    End Sub

    ''' <summary>
    ''' [DEL] handling is shared with the other three sheets, with the same mode number 11 and two
    ''' local flags.
    ''' </summary>
    Private Sub ClassSheet_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles ClassSheet.KeyDown

        ' ████████████████████████████████
        ' [DEL]キーをクリア
        ' ████████████████████████████████

        Dim bDmy As Boolean = False                                       ' ダミー
        Dim b1Dmy As Boolean = False                                      ' ダミー

        SheetHelper.aXta_KeyDwn(ClassSheet, e, 11, bDmy, b1Dmy)           ' [DEL]キーをクリア

    End Sub

    ''' <summary>
    ''' Key presses on the grid go to the helper together with the form's change flag; the other
    ''' sheets do the same.
    ''' </summary>
    Private Sub ClassSheet_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles ClassSheet.KeyPress

        ' ████████████████████████████████
        ' データチェック
        ' ████████████████████████████████

        Dim b1Dmy As Boolean = False
        SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    ''' <summary>
    ''' Navigation-key handling after the key is released, shared by all four sheets.
    ''' </summary>
    Private Sub ClassSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ClassSheet.KeyUp

        ' ████████████████████████████████
        ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応
        ' ████████████████████████████████

        SheetHelper.aXta_KeyUpp(ClassSheet, e)                            ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応

    End Sub

    ''' <summary>
    ''' Leaving a cell clears the selection through the shared helper.
    ''' </summary>
    Private Sub ClassSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ClassSheet.LeaveCell

        ' ████████████████████████████████
        ' 選択をクリア
        ' ████████████████████████████████

        SheetHelper.aXta_LeaveCel(ClassSheet)                             ' 選択をクリア

    End Sub

#Region " データ変更検知 "

    ''' <summary>
    ''' Same change detection as ClassSheet; the result flags stay local.
    ''' </summary>
    Private Sub GroupSheet_CellNotify(ByVal sender As Object, _
                    ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
                    Handles GroupSheet.CellNotify

        ' ████████████████████████████████
        ' データ変更検知
        ' ████████████████████████████████

        Dim b1Fnd As Boolean = False
        Dim b2Skd As Boolean = False
        Dim bMap As Boolean = False

        SheetHelper.OnCellNotify(GroupSheet, e, 1, b2Chg, b1Fnd, bMap)    ' データ変更検知

    End Sub

    Private Sub GroupSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles GroupSheet.ColumnWidthChanged

        ' ████████████████████████████████
        ' 列幅の変更
        ' ████████████████████████████████

        SheetHelper.aXta_ColWid(GroupSheet)                               ' 列幅の変更

    End Sub

    Private Sub GroupSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupSheet.GotFocus

        ' ████████████████████████████████
        ' フォーカスを取得した時
        ' ████████████████████████████████

        SheetHelper.OnGotFocus(GroupSheet)                                ' フォーカスを取得した時

    End Sub

    Private Sub GroupSheet_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles GroupSheet.KeyDown

        ' ████████████████████████████████
        ' [DEL]キーをクリア
        ' ████████████████████████████████

        Dim bDmy As Boolean = False                                       ' ダミー
        Dim b1Dmy As Boolean = False                                      ' ダミー

        SheetHelper.aXta_KeyDwn(GroupSheet, e, 11, bDmy, b1Dmy)           ' [DEL]キーをクリア

    End Sub

    Private Sub GroupSheet_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles GroupSheet.KeyPress

        ' ████████████████████████████████
        ' データチェック
        ' ████████████████████████████████

        Dim b1Dmy As Boolean = False
        SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub GroupSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GroupSheet.KeyUp

        ' ████████████████████████████████
        ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応
        ' ████████████████████████████████

        SheetHelper.aXta_KeyUpp(GroupSheet, e)                            ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応

    End Sub

    Private Sub GroupSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles GroupSheet.LeaveCell

        ' ████████████████████████████████
        ' 選択をクリア
        ' ████████████████████████████████

        SheetHelper.aXta_LeaveCel(GroupSheet)                             ' 選択をクリア

    End Sub

#End Region

    ''' <summary>
    ''' The only CellNotify handler that reads b1Fnd: when the helper sets it, the cell may be one
    ''' of the folder rows, and aIni_Btn opens the folder picker.
    ''' </summary>
    Private Sub LocalSheet_CellNotify(ByVal sender As Object, _
                            ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
                            Handles LocalSheet.CellNotify

        ' ████████████████████████████████
        ' データ変更検知
        ' ████████████████████████████████

        Dim b1Fnd As Boolean = False
        Dim b2Skd As Boolean = False
        Dim bMap As Boolean = False

        SheetHelper.OnCellNotify(LocalSheet, e, 1, b2Chg, b1Fnd, bMap)    ' データ変更検知
        ' b1Fnd is read only after the helper call, so the helper is what reports it.
        If b1Fnd Then aIni_Btn(e)                                         ' ボタンテキスト設定

    End Sub

    Private Sub LocalSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles LocalSheet.ColumnWidthChanged

        ' ████████████████████████████████
        ' 列幅の変更
        ' ████████████████████████████████

        SheetHelper.aXta_ColWid(LocalSheet)                               ' 列幅の変更

    End Sub

    Private Sub LocalSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocalSheet.GotFocus

        ' ████████████████████████████████
        ' フォーカスを取得した時
        ' ████████████████████████████████

        SheetHelper.OnGotFocus(LocalSheet)                                ' フォーカスを取得した時

    End Sub

    Private Sub LocalSheet_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles LocalSheet.KeyDown

        ' ████████████████████████████████
        ' [DEL]キーをクリア
        ' ████████████████████████████████

        Dim bDmy As Boolean = False                                       ' ダミー
        Dim b1Dmy As Boolean = False                                      ' ダミー

        SheetHelper.aXta_KeyDwn(LocalSheet, e, 11, bDmy, b1Dmy)           ' [DEL]キーをクリア

    End Sub

    Private Sub LocalSheet_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles LocalSheet.KeyPress

        ' ████████████████████████████████
        ' データチェック
        ' ████████████████████████████████

        Dim b1Dmy As Boolean = False
        SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub LocalSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LocalSheet.KeyUp

        ' ████████████████████████████████
        ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応
        ' ████████████████████████████████

        SheetHelper.aXta_KeyUpp(LocalSheet, e)                            ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応

    End Sub

    Private Sub LocalSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles LocalSheet.LeaveCell

        ' ████████████████████████████████
        ' 選択をクリア
        ' ████████████████████████████████

        SheetHelper.aXta_LeaveCel(LocalSheet)                             ' 選択をクリア

    End Sub

    Private Sub MailSheet_CellNotify(ByVal sender As Object, _
                    ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) _
                    Handles MailSheet.CellNotify

        ' ████████████████████████████████
        ' データ変更検知
        ' ████████████████████████████████

        Dim b1Fnd As Boolean = False
        Dim b2Skd As Boolean = False
        Dim bMap As Boolean = False

        SheetHelper.OnCellNotify(MailSheet, e, 1, b2Chg, b1Fnd, bMap)     ' データ変更検知

    End Sub

    Private Sub MailSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles MailSheet.ColumnWidthChanged

        ' ████████████████████████████████
        ' 列幅の変更
        ' ████████████████████████████████

        SheetHelper.aXta_ColWid(MailSheet)                                ' 列幅の変更

    End Sub

    Private Sub MailSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MailSheet.GotFocus

        ' ████████████████████████████████
        ' フォーカスを取得した時
        ' ████████████████████████████████

        SheetHelper.OnGotFocus(MailSheet)                                 ' フォーカスを取得した時

    End Sub

    Private Sub MailSheet_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles MailSheet.KeyDown

        ' ████████████████████████████████
        ' [DEL]キーをクリア
        ' ████████████████████████████████

        Dim bDmy As Boolean = False                                       ' ダミー
        Dim b1Dmy As Boolean = False                                      ' ダミー

        SheetHelper.aXta_KeyDwn(MailSheet, e, 11, bDmy, b1Dmy)            ' [DEL]キーをクリア

    End Sub

    Private Sub MailSheet_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles MailSheet.KeyPress

        ' ████████████████████████████████
        ' データチェック
        ' ████████████████████████████████

        Dim b1Dmy As Boolean = False
        SheetHelper.aXta_KeyPrs(e, b2Chg)

    End Sub

    Private Sub MailSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MailSheet.KeyUp

        ' ████████████████████████████████
        ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応
        ' ████████████████████████████████

        SheetHelper.aXta_KeyUpp(MailSheet, e)                             ' 45[HOME]、46[END]、33[PgUp]、34[PgDn]対応

    End Sub

    Private Sub MailSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles MailSheet.LeaveCell

        ' ████████████████████████████████
        ' 選択をクリア
        ' ████████████████████████████████

        SheetHelper.aXta_LeaveCel(MailSheet)                              ' 選択をクリア

    End Sub

    ''' <summary>
    ''' With focus on the tab strip, the Down arrow moves focus into the grid on the selected tab.
    ''' Other keys are left alone.
    ''' </summary>
    Private Sub SettingsTabs_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles SettingsTabs.KeyDown

        ' ████████████████████████████████
        ' バグ対応
        ' ████████████████████████████████

        Select Case e.KeyCode
            Case Keys.Down
                ' SelectedIndex is zero-based, so +1 gives 1 to 4. Tab order is Local, Mail,
                ' Class, Group, the same order aIni_Edi uses for TabPages items 1 and 2. Any other
                ' index matches no case and focus stays put.
                Select Case SettingsTabs.SelectedIndex + 1
                    Case 1 : LocalSheet.Focus()
                    Case 2 : MailSheet.Focus()
                    Case 3 : ClassSheet.Focus()
                    Case 4 : GroupSheet.Focus()
                End Select
        End Select

    End Sub

#End Region

#Region " ボタンテキスト設定 "

    ''' <summary>
    ''' Reached from LocalSheet_CellNotify only. It decides from the row header caption, not from a
    ''' row number, so the folder picker follows the caption even if rows are reordered.
    ''' </summary>
    Private Sub aIni_Btn(ByVal e As CellNotifyEventArgs)

        ' ████████████████████████████████
        ' ボタンテキスト設定
        ' ████████████████████████████████

        Dim n0Col As Integer = 0, n02Row As Integer = 0
        Dim qFol As String = "", qItm As String = "", q1Tit As String = ""
        ' The event position is zero-based; the helper calls below expect 1-origin numbers, hence
        ' +1 here and -1 for the RowHeaders lookup.
        n0Col = e.Position.Column + 1 : n02Row = e.Position.Row + 1      ' 行列番号（１オリジン）
        qItm = LocalSheet.RowHeaders(n02Row - 1).Caption                 ' 行見出しテキスト取得

        Select Case qItm
            ' Only these two captions open the folder picker. For any other caption nothing is
            ' picked, but b2Chg is still set at the end.
            Case "入出力ファイル基本フォルダ", "画像ファイル基本フォルダ"
                Select Case qItm
                    Case "入出力ファイル基本フォルダ" : q1Tit = "データを入出力（インポート／エクスポート）する"
                    Case "画像ファイル基本フォルダ" : q1Tit = "画像を指定する"
                End Select
                AppUtilities.q0Msg = q1Tit & " 基本になるフォルダを指定してください。"
                ' The picker is seeded with the cell's current text in column 1 of the same row.
                qFol = AppUtilities.q_FolRef(AppUtilities.q0Msg, SheetHelper.qXta_Get(LocalSheet, 1, n02Row, 1, False), True)   ' フォルダ選択
                ' An empty result ends the method before the cell or b2Chg is touched, so a
                ' cancelled pick is not counted as a change.
                If qFol = "" Then Exit Sub
                ' The chosen folder is written back into column 1 of the row the user clicked.
                SheetHelper.aXta_SetTxt(LocalSheet, 1, n02Row, qFol, 1)   ' セルテキスト設定（データ保存のみ）
        End Select

        b2Chg = True                                                      ' 変更フラグオン

    End Sub

#End Region

#Region " ホスト問い合わせ対応／ウィンドウのプロパティ設定／スプレッドのプロパティ設定／"

    ''' <summary>
    ''' Hides tabs, LocalSheet rows and a GroupSheet column according to the feature flags and the
    ''' class limit. It runs after the sheets are built in aIni_Prp.
    ''' </summary>
    Private Sub aIni_Edi()

        ' ████████████████████████████████
        ' ホスト問い合わせ対応
        ' ████████████████████████████████

        SettingsTabs.TabPages.Item(1).Visible = SheetHelpers.Features.MailEnabled : SettingsTabs.TabPages.Item(2).Visible = SheetHelpers.o1Max.MaxClasses > 1

        ' These indexes go straight to the sheet's Rows collection. The SheetHelper calls
        ' elsewhere in this form use their own 1-origin row numbers, so the two numberings are not
        ' interchangeable.
        With LocalSheet                                                   ' ローカルタブ
            .Rows(5).Hidden = Not SheetHelpers.Features.ImportFind              ' ExPro
            ' Not binds tighter than And, so this row is hidden only when both ImportFind and
            ' BarcodeGenerate are off. With ImportFind False and BarcodeGenerate True it gives
            ' True And False, and the row stays visible.
            .Rows(6).Hidden = Not SheetHelpers.Features.ImportFind And Not SheetHelpers.Features.BarcodeGenerate  ' 開始画面
            .Rows(7).Hidden = Not SheetHelpers.Features.SirEnabled              ' 社判
            ' Two consecutive rows share the bZipAdr flag and appear or disappear together.
            .Rows(8).Hidden = Not SheetHelpers.Features.bZipAdr           ' 住所→郵便番号
            .Rows(9).Hidden = Not SheetHelpers.Features.bZipAdr           ' 住所→郵便番号
            .Rows(16).Hidden = Not SheetHelpers.Features.UnicodeEnabled             ' Uni
            .Rows(18).Hidden = Not SheetHelpers.Features.bBakAuto         ' 自動バックアップ
            ' Four consecutive rows, 20 to 23, all follow SkdEnabled.
            .Rows(20).Hidden = Not SheetHelpers.Features.SkdEnabled             ' 集金予定表を開始画面にする
            .Rows(21).Hidden = Not SheetHelpers.Features.SkdEnabled             ' 集金予定表を開始画面にする
            .Rows(22).Hidden = Not SheetHelpers.Features.SkdEnabled             ' 集金予定表を開始画面にする
            .Rows(23).Hidden = Not SheetHelpers.Features.SkdEnabled             ' 集金予定表を開始画面にする
            .Rows(24).Hidden = Not SheetHelpers.Features.MailEnabled             ' メール送信後に自動で入力済みにする
            .Rows(25).Hidden = Not SheetHelpers.Features.BarcodeGenerate            ' バーコード発行
            .Rows(26).Hidden = Not SheetHelpers.Features.bMap             ' 地図
        End With

        With GroupSheet

            ' With at most one class, the class column on GroupSheet is hidden. Its width is added
            ' to column 1 so the visible columns still fill the same space. With two or more
            ' classes nothing changes.
            Select Case SheetHelpers.o1Max.MaxClasses : Case Is <= 1

                .Columns(0).Hidden = True
                .Columns(1).Width += .Columns(0).Width                    ' クラス数１のとき非表示

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Sets the form style and title, fills the tab control, builds all four sheets, then sets the
    ''' footer text, the help tooltip and the minimum size.
    ''' </summary>
    Private Sub aIni_Prp()

        ' ████████████████████████████████
        ' ウィンドウのプロパティ設定
        ' ████████████████████████████████

        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)   ' 子画面のスタイル設定（タイトル変更）

        SettingsTabs.Dock = DockStyle.Fill                                ' サイズ自動調整

        ' The sheets must exist in their final layout before aIni_Edi and aIni_SetCon address
        ' their rows and columns.
        Call aIni_PrpXta()                                                ' スプレッドのプロパティ設定

        BottomLabel.Text = "『顧客番』の各種初期値を設定できます。"
        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
        With Me
            ' 820 wide by 600 high, from the constants in the declarations.
            .MinimumSize = New System.Drawing.Size(z2FrmMinWid, z2FrmMinHei)
        End With

    End Sub

    ''' <summary>
    ''' Builds the layout of each grid in turn. Each block first calls aXta_IniStr with the shared
    ''' colours, then fills the shared SheetHelper.CurrentSettings, and only then calls
    ''' InitializeSheet for its own sheet. Cell formats come after that.
    ''' </summary>
    Private Sub aIni_PrpXta()

        ' ████████████████████████████████
        ' スプレッドのプロパティ設定
        ' ████████████████████████████████

        Dim n0Dmy As Integer = 0
        ' The array runs from 0 to MaxClasses+1, and only 1 to MaxClasses are filled. For
        ' MaxClasses 3 the entries are クラス１, クラス２, クラス３; StrConv Wide turns the digit into its
        ' full-width form.
        Dim q1Dmy(SheetHelpers.o1Max.MaxClasses + 1) As String                 ' クラス

        For n0Dmy = 1 To SheetHelpers.o1Max.MaxClasses
            q1Dmy(n0Dmy) = "クラス" & StrConv(CStr(n0Dmy), VbStrConv.Wide)
        Next

        With LocalSheet
            SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
            ' CurrentSettings is one object shared by all four sheets, so each block sets these
            ' values again before its own InitializeSheet call.
            SheetHelper.CurrentSettings.nOprMod = 11                      ' 編集可能
            SheetHelper.CurrentSettings.CellEditEnabled = True
            SheetHelper.CurrentSettings.bResizeCol = True                 ' 列幅を変更出来る
            SheetHelper.CurrentSettings.nScrBar = 5
            SheetHelper.CurrentSettings.BorderStyleIndex = 2
            ' Of the four blocks, only LocalSheet sets bNumDsp.
            SheetHelper.CurrentSettings.bNumDsp = True                    ' 数字表示
            SheetHelper.InitializeSheet(LocalSheet)
            ' Rows 13 and 14 of column 1 hold the two base folders that aIni_Btn fills in,
            ' formatted as text with a limit of 480.
            SheetHelper.aXta_FmtTxt(LocalSheet, 1, 13, False, 480, False) ' ExPro入出力ファイル基本フォルダ
            SheetHelper.aXta_FmtTxt(LocalSheet, 1, 14, False, 480, False) ' ExPro画像ファイル基本フォルダ
            ' The digit count comes from the upper limit. For MaxJumpAas 500, CStr gives "500", so
            ' 3 digits and a range of 1 to 500. Row 2 is built the same way from MaxJumpPrevious.
            SheetHelper.aXta_FmtNum(LocalSheet, 1, 1, False, False, CStr(SheetHelpers.o1Max.MaxJumpAas).Length, 0, 1, SheetHelpers.o1Max.MaxJumpAas, True, False, True, 1)     ' 住所録１頁あたりの件数
            SheetHelper.aXta_FmtNum(LocalSheet, 1, 2, False, False, CStr(SheetHelpers.o1Max.MaxJumpPrevious).Length, 0, 1, SheetHelpers.o1Max.MaxJumpPrevious, True, False, True, 1)     ' タテヨコレイアウト１頁あたりの件数
            ' Row 3 allows 0 to 12 in two digits, and row 23 allows 0 to 99. Unlike rows 1 and 2,
            ' both ranges are fixed numbers rather than taken from o1Max.
            SheetHelper.aXta_FmtNum(LocalSheet, 1, 3, True, False, 2, 0, 0, 12, True, False, True, 1)                                              ' 住所録の列の数
            SheetHelper.aXta_FmtNum(LocalSheet, 1, 23, True, False, 2, 0, 0, 99, True, False, True, 1)                                             ' 集金予定表の予定件数
            ' Column 2 shows the allowed range next to each value. For MaxJumpAas 500 the text is
            ' （1～500）. Row 23 gets no such label.
            SheetHelper.aXta_SetTxt(LocalSheet, 2, 1, "（1～" & CStr(SheetHelpers.o1Max.MaxJumpAas) & "）", 1)      ' 住所録１頁あたりの件数範囲
            SheetHelper.aXta_SetTxt(LocalSheet, 2, 2, "（1～" & CStr(SheetHelpers.o1Max.MaxJumpPrevious) & "）", 1)      ' タテヨコレイアウト１頁あたりの件数範囲
            SheetHelper.aXta_SetTxt(LocalSheet, 2, 3, "（0～" & CStr(12) & "）", 1)      ' 住所録の列の数範囲
        End With

        With MailSheet
            SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
            SheetHelper.CurrentSettings.nOprMod = 11                      ' 編集可能
            SheetHelper.CurrentSettings.CellEditEnabled = True
            SheetHelper.CurrentSettings.bResizeCol = True                 ' 列幅を変更出来る
            ' MailSheet is the only sheet built with nScrBar 0; the other three use 5.
            SheetHelper.CurrentSettings.nScrBar = 0
            SheetHelper.CurrentSettings.BorderStyleIndex = 2
            SheetHelper.InitializeSheet(MailSheet)
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 1, False, 480, False)   ' 顧客表メール文ファイル
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 2, True, 60, False)     ' 顧客メール名表示
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 3, True, 60, False)     ' 件名
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 5, False, 60, False)    ' SMTPサーバ
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 6, False, 60, False)
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 7, False, 60, False)    ' ポート⇒ユーザー⇒パスワード⇒BCC
            ' Row 8 is the only mail row formatted with True as the last argument.
            SheetHelper.aXta_FmtTxt(MailSheet, 1, 8, False, 60, True)     ' 表示だけの場合でも表示ルーチンにて処理
        End With
        ' Rows 5 to 8 of column 1 get black text on LavenderBlush, so the server, port, user and
        ' password rows stand out from the rest.
        For n0Dmy = 5 To 8                                                ' 背景色（薄ピンク）
            SheetHelper.ClearColors(MailSheet, 1, n0Dmy, Color.Black, Color.LavenderBlush, False)
        Next

        With ClassSheet
            SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
            SheetHelper.CurrentSettings.nOprMod = 11                      ' 編集可能
            ' Direct cell editing is turned off on ClassSheet and GroupSheet, but on for
            ' LocalSheet and MailSheet.
            SheetHelper.CurrentSettings.CellEditEnabled = False
            SheetHelper.CurrentSettings.bResizeCol = True                 ' 列幅を変更出来る
            SheetHelper.CurrentSettings.nScrBar = 5
            SheetHelper.CurrentSettings.BorderStyleIndex = 2
            ' ClassSheet gets one data row per allowed class. aIni_SetCon and aIni_SetDat read and
            ' write rows 1 to MaxClasses, so this count must match them.
            SheetHelper.CurrentSettings.nRowS = SheetHelpers.o1Max.MaxClasses  ' データ行数
            SheetHelper.InitializeSheet(ClassSheet)
            SheetHelper.aXta_FmtTxt(ClassSheet, 1, -1, True, 60, False)
            ' The row colours mark the rows that are saved.
            SheetHelper.aXta_RowClr(ClassSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)   ' 保存対象
        End With

        With GroupSheet
            SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))
            SheetHelper.CurrentSettings.nOprMod = 11                      ' 編集可能
            SheetHelper.CurrentSettings.CellEditEnabled = False
            SheetHelper.CurrentSettings.bResizeCol = True                 ' 列幅を変更出来る
            SheetHelper.CurrentSettings.nScrBar = 5
            SheetHelper.CurrentSettings.BorderStyleIndex = 2
            ' GroupSheet gets one row per allowed group, matching the loops over MaxGroups in
            ' aIni_SetCon and aIni_SetDat.
            SheetHelper.CurrentSettings.nRowS = SheetHelpers.o1Max.MaxGroups  ' データ行数
            SheetHelper.InitializeSheet(GroupSheet)
            ' Column 2 holds the group names; column 1 is the class combo set up below.
            SheetHelper.aXta_FmtTxt(GroupSheet, 2, -1, True, 60, False)   ' クラス⇒クラススペース
            SheetHelper.aXta_RowClr(GroupSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)   ' 保存対象
            ' Column 1, rows 1 to MaxGroups, becomes a combo box whose items are the MaxClasses
            ' class labels built at the top of this method.
            SheetHelper.aXta_SetCboA(GroupSheet, 1, 1, 1, SheetHelpers.o1Max.MaxGroups, q1Dmy, SheetHelpers.o1Max.MaxClasses, True)
        End With

    End Sub

#End Region

#Region " 画面項目値設定 "

    ''' <summary>
    ''' Copies the stored settings into the grids and the text box. Each 1-origin row number here
    ''' must match the one aIni_SetDat reads back from.
    ''' </summary>
    Private Sub aIni_SetCon()

        ' ████████████████████████████████
        ' 画面項目値設定
        ' ████████████████████████████████

        AppUtilities.EventsEnabled = False                                ' ************* イベント中断 ************* 

        Dim n0Idx As Integer = 0
        Dim q1Dmy(SheetHelpers.o1Max.MaxClasses + 1) As String                 ' クラス

        For n0Idx = 1 To SheetHelpers.o1Max.MaxClasses
            q1Dmy(n0Idx) = "クラス" & StrConv(CStr(n0Idx), VbStrConv.Wide)
        Next

        With LocalSheet
            SheetHelper.aXta_SetNum(LocalSheet, 1, 1, DataLoader.LocalSettings.JumpAasIndex.ToString)
            SheetHelper.aXta_SetNum(LocalSheet, 1, 2, DataLoader.LocalSettings.JumpPreviousIndex.ToString)
            SheetHelper.aXta_SetNum(LocalSheet, 1, 3, DataLoader.LocalSettings.nAasFixColS.ToString)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 4, DataLoader.LocalSettings.StartAaxComboIndex)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 5, DataLoader.LocalSettings.FindImeChecked)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 6, DataLoader.LocalSettings.IpfImeChecked)
            ' The stored value is one less than the combo position. A stored 0 selects combo entry
            ' 1, and aIni_SetDat subtracts the 1 again on save. Row 21 uses the same offset.
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 7, DataLoader.LocalSettings.IpfBcfComboIndex + 1)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 8, DataLoader.LocalSettings.SirCopChecked)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 9, DataLoader.LocalSettings.bChkZipPrf)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 10, DataLoader.LocalSettings.bChkZipWid)     ' 郵便番号
            SheetHelper.aXta_SetBol(LocalSheet, 1, 11, DataLoader.LocalSettings.bChkMveTab)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 12, DataLoader.LocalSettings.MoveEntryChecked)   ' タブ⇒エンター
            ' Rows 13 and 14 are the folder cells that aIni_Btn rewrites through the picker.
            SheetHelper.aXta_SetTxt(LocalSheet, 1, 13, DataLoader.LocalSettings.FolderDio, 1)
            SheetHelper.aXta_SetTxt(LocalSheet, 1, 14, DataLoader.LocalSettings.qFolImg, 1)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 15, DataLoader.LocalSettings.nCboImgSiz)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 16, DataLoader.LocalSettings.nCboImgMod)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 17, DataLoader.LocalSettings.UniChecked)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 18, DataLoader.LocalSettings.DiaFinishChecked)   ' ダイアログ消し
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 19, DataLoader.LocalSettings.nCboBakAuto)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 20, DataLoader.LocalSettings.ConsoleBackupComboIndex)
            ' Same +1 shift as row 7; HedScheduleComboIndex is read back with -1 in aIni_SetDat.
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 21, DataLoader.LocalSettings.HedScheduleComboIndex + 1)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 22, DataLoader.LocalSettings.ScheduleGroupComboIndex)
            SheetHelper.aXta_SetNum(LocalSheet, 1, 23, DataLoader.LocalSettings.nSkdDayS.ToString)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 24, DataLoader.LocalSettings.ScheduleStartChecked)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 25, DataLoader.LocalSettings.AabMailComboIndex)
            SheetHelper.aXta_SetBol(LocalSheet, 1, 26, DataLoader.LocalSettings.BcdCdChecked)
            SheetHelper.aXta_SetCbo(LocalSheet, 1, 27, DataLoader.LocalSettings.nCboMap)
        End With

        With MailSheet
            ' Mail rows 1 to 9 map one to one onto the LocalSettings mail fields and are read back
            ' in the same order.
            SheetHelper.aXta_SetTxt(MailSheet, 1, 1, DataLoader.LocalSettings.MailAddress, 1)
            SheetHelper.aXta_SetTxt(MailSheet, 1, 2, DataLoader.LocalSettings.MailName, 1)
            SheetHelper.aXta_SetTxt(MailSheet, 1, 3, DataLoader.LocalSettings.MailTitle, 1)
            SheetHelper.aXta_SetBol(MailSheet, 1, 4, DataLoader.LocalSettings.MailNameChecked)   ' 顧客名表示
            SheetHelper.aXta_SetTxt(MailSheet, 1, 5, DataLoader.LocalSettings.MailSmtpServer, 1)
            SheetHelper.aXta_SetTxt(MailSheet, 1, 6, DataLoader.LocalSettings.qMlxPort, 1)
            SheetHelper.aXta_SetTxt(MailSheet, 1, 7, DataLoader.LocalSettings.MailUser, 1)
            SheetHelper.aXta_SetTxt(MailSheet, 1, 8, DataLoader.LocalSettings.MailPassword, 1)   ' パスワード
            SheetHelper.aXta_SetTxt(MailSheet, 1, 9, DataLoader.LocalSettings.MailBcc, 1)        ' BCC
        End With

        With ClassSheet
            ' Column 1, rows 1 to MaxClasses, is filled from one stored text block of class names.
            SheetHelper.aXta_SetClpFlx(ClassSheet, 1, 1, 1, SheetHelpers.o1Max.MaxClasses, DataLoader.IniData.ClipboardClass, 1, False)   ' コンボボックス選択
        End With

        ' Each group's class combo is set from the in-memory group list, indexed 1 to MaxGroups.
        ' On save, the same combos are read back into ClipboardGroupClass instead.
        For n0Idx = 1 To SheetHelpers.o1Max.MaxGroups
            SheetHelper.aXta_SetCbo(GroupSheet, 1, n0Idx, SheetHelpers.Groups(n0Idx).ClassNumber)
        Next

        With GroupSheet
            ' Group names fill column 2, rows 1 to MaxGroups, from one stored text block.
            SheetHelper.aXta_SetClpFlx(GroupSheet, 2, 1, 2, SheetHelpers.o1Max.MaxGroups, DataLoader.IniData.ClipboardGroupName, 1, False)    ' コンボボックス選択
        End With

        ' The body text box is filled from a global, and aIni_SetDat writes it back there.
        BodyTextBox.Text = AppData.q1MlxBody

        AppUtilities.EventsEnabled = True                                 ' ************* イベント再開 *************

    End Sub

#End Region

#Region " 画面項目値取得 "

    ''' <summary>
    ''' The reverse of aIni_SetCon: reads every grid cell and the text box back into the settings
    ''' objects and globals. Nothing is written to disk here; bIni_Sve does that afterwards.
    ''' </summary>
    Private Sub aIni_SetDat()

        ' ████████████████████████████████
        ' 画面項目値取得
        ' ████████████████████████████████

        Dim n0Idx As Integer = 0

        With LocalSheet
            DataLoader.LocalSettings.JumpAasIndex = SheetHelper.nXta_Get(LocalSheet, 1, 1)              ' 住所録１頁あたりの件数
            DataLoader.LocalSettings.JumpPreviousIndex = SheetHelper.nXta_Get(LocalSheet, 1, 2)         ' タテヨコレイアウト１頁あたりの件数
            DataLoader.LocalSettings.nAasFixColS = SheetHelper.nXta_Get(LocalSheet, 1, 3)
            DataLoader.LocalSettings.StartAaxComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 4)
            DataLoader.LocalSettings.FindImeChecked = SheetHelper.bXta_Get(LocalSheet, 1, 5)            ' 検索ＩＭＥ
            DataLoader.LocalSettings.IpfImeChecked = SheetHelper.bXta_Get(LocalSheet, 1, 6)             ' 入力保存ＩＭＥ
            ' The -1 undoes the +1 from loading. A selected combo entry 1 is stored as 0.
            DataLoader.LocalSettings.IpfBcfComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 7) - 1 ' 入力保存ＩＭＥ強制
            DataLoader.LocalSettings.SirCopChecked = SheetHelper.bXta_Get(LocalSheet, 1, 8)             ' 社判フォーカス
            DataLoader.LocalSettings.bChkZipPrf = SheetHelper.bXta_Get(LocalSheet, 1, 9)                ' 郵便
            DataLoader.LocalSettings.bChkZipWid = SheetHelper.bXta_Get(LocalSheet, 1, 10)               ' 郵便番号
            DataLoader.LocalSettings.bChkMveTab = SheetHelper.bXta_Get(LocalSheet, 1, 11)               ' タブ
            DataLoader.LocalSettings.MoveEntryChecked = SheetHelper.bXta_Get(LocalSheet, 1, 12)         ' タブ⇒エンター
            DataLoader.LocalSettings.FolderDio = SheetHelper.qXta_Get(LocalSheet, 1, 13, 1, False)      ' 入出力ファイル基本フォルダ
            DataLoader.LocalSettings.qFolImg = SheetHelper.qXta_Get(LocalSheet, 1, 14, 1, False)        ' 画像ファイル基本フォルダ
            DataLoader.LocalSettings.nCboImgSiz = SheetHelper.GetComboIndex(LocalSheet, 1, 15)          ' 画像サイズ
            DataLoader.LocalSettings.nCboImgMod = SheetHelper.GetComboIndex(LocalSheet, 1, 16)          ' 画像印刷モード
            DataLoader.LocalSettings.UniChecked = SheetHelper.bXta_Get(LocalSheet, 1, 17)               ' Uniを使用する
            DataLoader.LocalSettings.DiaFinishChecked = SheetHelper.bXta_Get(LocalSheet, 1, 18)         ' 終了ダイアログを表示
            DataLoader.LocalSettings.nCboBakAuto = SheetHelper.GetComboIndex(LocalSheet, 1, 19)         ' 自動バックアップ
            DataLoader.LocalSettings.ConsoleBackupComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 20)   ' バックアップ
            ' Same -1 reversal as row 7 for the schedule-start combo.
            DataLoader.LocalSettings.HedScheduleComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 21) - 1 ' 集金予定表を開始画面にする
            DataLoader.LocalSettings.ScheduleGroupComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 22)   ' 表示グループ
            DataLoader.LocalSettings.nSkdDayS = SheetHelper.nXta_Get(LocalSheet, 1, 23)                 ' 日数
            DataLoader.LocalSettings.ScheduleStartChecked = SheetHelper.bXta_Get(LocalSheet, 1, 24)
            DataLoader.LocalSettings.AabMailComboIndex = SheetHelper.GetComboIndex(LocalSheet, 1, 25)   ' 送信後に自動で入力済みにする
            DataLoader.LocalSettings.BcdCdChecked = SheetHelper.bXta_Get(LocalSheet, 1, 26)             ' バーコード選択
            DataLoader.LocalSettings.nCboMap = SheetHelper.GetComboIndex(LocalSheet, 1, 27)             ' 地図対応
        End With

        With MailSheet
            DataLoader.LocalSettings.MailAddress = SheetHelper.qXta_Get(MailSheet, 1, 1, 1, False)      ' 顧客表メール文ファイル
            DataLoader.LocalSettings.MailName = SheetHelper.qXta_Get(MailSheet, 1, 2, 1, False)         ' 顧客メール名表示
            DataLoader.LocalSettings.MailTitle = SheetHelper.qXta_Get(MailSheet, 1, 3, 1, False)        ' 件名
            DataLoader.LocalSettings.MailNameChecked = SheetHelper.bXta_Get(MailSheet, 1, 4)            ' 顧客名表示
            DataLoader.LocalSettings.MailSmtpServer = SheetHelper.qXta_Get(MailSheet, 1, 5, 1, False)   ' SMTPサーバ
            DataLoader.LocalSettings.qMlxPort = SheetHelper.qXta_Get(MailSheet, 1, 6, 1, False)         ' SMTPポート
            DataLoader.LocalSettings.MailUser = SheetHelper.qXta_Get(MailSheet, 1, 7, 1, False)         ' ユーザー
            DataLoader.LocalSettings.MailPassword = SheetHelper.qXta_Get(MailSheet, 1, 8, 1, False)     ' パスワード
            DataLoader.LocalSettings.MailBcc = SheetHelper.qXta_Get(MailSheet, 1, 9, 1, False)          ' BCC
        End With

        With ClassSheet
            ' All class names in column 1, rows 1 to MaxClasses, are collected into one string.
            DataLoader.IniData.ClipboardClass = SheetHelper.GetClipboardText(ClassSheet, 1, 1, 1, SheetHelpers.o1Max.MaxClasses, 1)   ' クラスシート⇒クリップボードに格納⇒文字列を取得
        End With

        ' ClipboardGroupClass is cleared before the loop appends to it. Without this, each save
        ' would add to the text from the previous one.
        DataLoader.IniData.ClipboardGroupClass = ""

        For n0Idx = 1 To SheetHelpers.o1Max.MaxGroups
            ' One line per group, holding the combo index and a CRLF. With three groups on classes
            ' 1, 2 and 1, the result is "1", "2" and "1", each followed by a CRLF.
            DataLoader.IniData.ClipboardGroupClass += SheetHelper.GetComboIndex(GroupSheet, 1, n0Idx).ToString & vbCrLf  ' クラスシート⇒クリップボードに格納⇒文字列を取得（クラスコンボボックス）
        Next

        With GroupSheet
            ' Group names come from column 2, the same range aIni_SetCon filled.
            DataLoader.IniData.ClipboardGroupName = SheetHelper.GetClipboardText(GroupSheet, 2, 1, 2, SheetHelpers.o1Max.MaxGroups, 1)   ' クラススペースシート⇒クリップボードに格納⇒文字列を取得
        End With

        AppData.q1MlxBody = BodyTextBox.Text                              ' 大域変数に格納

    End Sub

#End Region

#Region " データ保存 "

    ''' <summary>
    ''' Shared save path for the save button and the close prompt. It returns True only when all
    ''' three data sets are written.
    ''' </summary>
    Private Function bIni_Sve() As Boolean

        ' ████████████████████████████████
        ' データ保存
        ' ████████████████████████████████

        Dim b1Rtn As Boolean = False

        ' Must come first: the steps below read the values this call has just gathered from the
        ' grids.
        aIni_SetDat()                                                     ' table-objectに格納
        ' Runs after the new class and group strings are in place, and before the group name is
        ' read on the next line.
        SheetHelpers.aZzc_ClpDiv()                                        ' クラス取得を分解
        ' The main window's label is refreshed from the group list for the current group number,
        ' so a renamed group shows at once.
        DialogLauncher.MainWindow.GroupLabel.Text = SheetHelpers.Groups(SheetHelpers.o1App.nGrpNow).GroupName   ' グループ名表示
        With DialogLauncher.ListWindow
            ' The list window's grid is refreshed with the new settings before anything is
            ' written.
            SheetHelpers.aZzc_AasFixCol(.GridSheet)                       ' ＥｘＰｒｏ表示
        End With
        ' If any of these saves returns False, the function returns False with b2Chg still set,
        ' and a close from FormClosing is canceled. The "lcl" and "mal" saves below run only
        ' after the ones before them succeed.
        If DataLoader.SaveData("ini", "", "") = False Then Return b1Rtn  ' 一覧保存
        ' The three saves run in this fixed order: "ini", then "lcl", then "mal".
        If DataLoader.SaveData("lcl", "", "") = False Then Return b1Rtn  ' 初期値保存
        If DataLoader.SaveData("mal", "", "") = False Then Return b1Rtn  ' 初期値保存（メールアドレス）
        ' Runs only after all three saves have succeeded.
        SheetHelpers.aZzc_KeyCelMve(0)                                    ' [ENTER]キーを考慮してセル移動
        ' Clearing the flag here means a later close does not get a save prompt unless something
        ' is edited again.
        b2Chg = False                                                     ' 変更ありフラグ解除

        With DataLoader.LocalSettings
            ' The confirmation message is shown only when DiaFinishChecked, the value just read
            ' from LocalSheet row 18, is on.
            If .DiaFinishChecked Then
                AppUtilities.q0Msg = "保存しました。" : AppUtilities.q0Ttl = "■ ファイル保存 ■"
                AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)  ' 保存しました　（ＯＫ）
            End If
        End With

        ' Reached only after all three saves succeeded and any message was dismissed.
        b1Rtn = True
        Return b1Rtn

    End Function

#End Region

End Class
