' Edits the header settings of one class at a time on four ElTabelle sheets hosted in tabs, and
' saves them for all classes together. Load clones DataLoader.Headers into the working array
' DataLoader.HeaderTable, lays out the sheets and picks the class of the current group. Shown then
' fills the sheets from HeaderTable(n2Cla) through aHed_SetCon. Cell values reach HeaderTable only
' through aHed_SetDat, which must run before n2Cla changes and before a save. bHed_Sve makes
' HeaderTable the new Headers and writes it with DataLoader.SaveData, and closing asks about
' saving while b2Chg is set.
Imports GrapeCity.Win.ElTabelleSheet

Public Class ClassSettingsForm

    ''' <summary>
    ''' Title handed to SheetHelpers.ApplyFormStyle in aHed_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "項目設定"

    ''' <summary>
    ''' Handed to every sheet's CellNotify and KeyPress helper, set True by a paste, and cleared by
    ''' a successful save and at the end of FormClosing; FormClosing passes it to n_UnloadCnf to
    ''' decide whether to ask.
    ''' </summary>
    Private b2Chg As Boolean = False      '画面変更フラグ
    ''' <summary>
    ''' Set True by the first copy and never cleared in this form, so after one copy every later
    ''' paste uses the last copied entry without warning.
    ''' </summary>
    Private b2ClaCpy As Boolean = False      'クラスコピー
    ''' <summary>
    ''' Index into HeaderTable and AppData.q1ClaA for the class on screen; the initial 1 is replaced
    ''' in Load before any sheet is filled.
    ''' </summary>
    Private n2Cla As Integer = 1           '選択クラス番号


    ''' <summary>
    ''' n_UnloadCnf gets b2Chg; -1 saves and keeps the form open if the save fails, 0 cancels the
    ''' close, and any other result closes without saving, so Headers keeps its earlier value
    ''' because this form reassigns it only in bHed_Sve.
    ''' </summary>
    Private Sub ClassSettingsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '変更チェック
        Select Case My.Forms.RetryDialog.n_UnloadCnf(b2Chg, "保存")
            Case -1
                If bHed_Sve() = False Then       '保存出来なければ取消し
                    e.Cancel = True : Return
                End If
            Case 0
                e.Cancel = True : Return           'キャンセル
        End Select

        ' Reached only on the paths that let the form close.
        b2Chg = False

    End Sub

    Private Sub ClassSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '項目情報一時作成
        ReDim DataLoader.HeaderTable(SheetHelpers.o1Max.MaxClasses + 1)
        ' Clone gives HeaderTable an array of its own, so replacing one of its entries, as paste
        ' does, leaves Headers as loaded until bHed_Sve assigns it back.
        DataLoader.HeaderTable = DataLoader.Headers.Clone()      '写し（保存せずに閉じた変更は残さない）

        ' HeaderWork is renewed on every load, but paste is gated by b2ClaCpy, not by HeaderWork's
        ' contents.
        DataLoader.HeaderWork = New DataLoader.HdaStr

        'レイアウト作成中
        BasicSheet.Visible = False
        ' The sheets stay hidden until Shown has filled them; Shown makes ExtendedSheet and
        ' HistorySheet visible first and BasicSheet last, after its active cell is placed.
        HistorySheet.Visible = False
        ExtendedSheet.Visible = False

        ' The class picker and copy and paste all start from this class number.
        n2Cla = SheetHelpers.Groups(SheetHelpers.o1App.nGrpNow).ClassNumber    '呼び出し時のクラス

        AppUtilities.a_FrmHid(Me)
        ' aHed_Prp initializes the four sheets, so it must precede aHed_Edi, which hides XtaGen1
        ' rows, and Shown's aHed_SetCon, which writes values into them.
        aHed_Prp()       'プロパティ 
        aHed_Edi()       'クラス使用する項目

    End Sub
    Private Sub ClassSettingsForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Runs in Shown rather than Load, so the values go into sheets that aHed_Prp has already
        ' initialized and that are sized to the form.
        aHed_SetCon()           '項目値をコントロール設定 
        ExtendedSheet.Visible = True
        HistorySheet.Visible = True

        With BasicSheet                      'グリッドのアクティブセル作成
            SheetHelper.MoveActive(BasicSheet, 4, 1)
            .Visible = True
            .Focus()
        End With

        AppUtilities.a_FrmCtr(Me, False)
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")

    End Sub


    Private Sub BtnChg1_Click(sender As Object, e As EventArgs) Handles BtnChg1.Click

        aHed_ClaChg()        'クラス変更

    End Sub

    Private Sub BtnClo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub

    Private Sub CopyButton_Click(sender As Object, e As EventArgs) Handles CopyButton.Click

        aHed_ClaCpy()

    End Sub

    Private Sub HelpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        SheetHelpers.ShowHelpTopic(Me, "hed1") 'ヘルプオンラインを開く
    End Sub

    Private Sub BtnPst1_Click(sender As Object, e As EventArgs) Handles BtnPst1.Click

        aHed_ClaPst()

    End Sub

    Private Sub BtnSve1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSve1.Click
        ' The result goes only to DummyFlag; when saving fails, b2Chg stays set, so closing still
        ' asks.
        AppUtilities.DummyFlag = bHed_Sve()
    End Sub



    Private Sub BasicSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles BasicSheet.CellNotify
        ' Each sheet routes the same six events to SheetHelper with the same arguments; b2Chg goes
        ' to CellNotify and KeyPress, and only XtaGen1's CellNotify handles anything more.
        SheetHelper.OnCellNotify(BasicSheet, e, 1, b2Chg, False, False)
    End Sub

    Private Sub BasicSheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles BasicSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(BasicSheet) : Return
    End Sub

    Private Sub BasicSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BasicSheet.GotFocus
        SheetHelper.OnGotFocus(BasicSheet) : Return
    End Sub

    Private Sub BasicSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BasicSheet.KeyDown
        SheetHelper.aXta_KeyDwn(BasicSheet, e, 11, False, False) : Return
    End Sub

    Private Sub BasicSheet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BasicSheet.KeyPress
        SheetHelper.aXta_KeyPrs(e, b2Chg) : Return
    End Sub

    Private Sub BasicSheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BasicSheet.KeyUp
        SheetHelper.aXta_KeyUpp(BasicSheet, e) : Return
    End Sub

    Private Sub BasicSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles BasicSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(BasicSheet) : Return
    End Sub

    Private Sub HistorySheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles HistorySheet.CellNotify
        SheetHelper.OnCellNotify(HistorySheet, e, 1, b2Chg, False, False)
    End Sub

    Private Sub HistorySheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles HistorySheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(HistorySheet) : Return
    End Sub

    Private Sub HistorySheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HistorySheet.GotFocus
        SheetHelper.OnGotFocus(HistorySheet) : Return
    End Sub

    Private Sub HistorySheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HistorySheet.KeyDown
        SheetHelper.aXta_KeyDwn(HistorySheet, e, 11, False, False) : Return
    End Sub

    Private Sub HistorySheet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles HistorySheet.KeyPress
        SheetHelper.aXta_KeyPrs(e, b2Chg) : Return
    End Sub

    Private Sub HistorySheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HistorySheet.KeyUp
        SheetHelper.aXta_KeyUpp(HistorySheet, e) : Return
    End Sub

    Private Sub HistorySheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles HistorySheet.LeaveCell
        SheetHelper.aXta_LeaveCel(HistorySheet) : Return
    End Sub

    Private Sub XtaGen1_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles XtaGen1.CellNotify

        Dim b2Btn As Boolean = False
        ' b2Btn starts False and can become True only through the helper, which reports a button
        ' cell that way; only then does aHed_BtnGen receive the same event arguments.
        SheetHelper.OnCellNotify(XtaGen1, e, 1, b2Chg, b2Btn, False)
        If b2Btn = True Then aHed_BtnGen(e)

    End Sub

    Private Sub XtaGen1_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles XtaGen1.ColumnWidthChanged
        SheetHelper.aXta_ColWid(XtaGen1) : Return
    End Sub

    Private Sub XtaGen1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles XtaGen1.GotFocus
        SheetHelper.OnGotFocus(XtaGen1) : Return
    End Sub

    Private Sub XtaGen1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaGen1.KeyDown
        SheetHelper.aXta_KeyDwn(XtaGen1, e, 11, False, False) : Return
    End Sub

    Private Sub XtaGen1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles XtaGen1.KeyPress
        SheetHelper.aXta_KeyPrs(e, b2Chg) : Return
    End Sub

    Private Sub XtaGen1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles XtaGen1.KeyUp
        SheetHelper.aXta_KeyUpp(XtaGen1, e) : Return
    End Sub

    Private Sub XtaGen1_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles XtaGen1.LeaveCell
        SheetHelper.aXta_LeaveCel(XtaGen1) : Return
    End Sub

    Private Sub ExtendedSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles ExtendedSheet.CellNotify
        SheetHelper.OnCellNotify(ExtendedSheet, e, 1, b2Chg, False, False) : Return
    End Sub

    Private Sub ExtendedSheet_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles ExtendedSheet.ColumnWidthChanged
        SheetHelper.aXta_ColWid(ExtendedSheet) : Return
    End Sub

    Private Sub ExtendedSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExtendedSheet.GotFocus
        SheetHelper.OnGotFocus(ExtendedSheet) : Return
    End Sub

    Private Sub ExtendedSheet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ExtendedSheet.KeyDown
        SheetHelper.aXta_KeyDwn(ExtendedSheet, e, 11, False, False) : Return
    End Sub

    Private Sub ExtendedSheet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ExtendedSheet.KeyPress
        SheetHelper.aXta_KeyPrs(e, b2Chg) : Return
    End Sub

    Private Sub ExtendedSheet_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ExtendedSheet.KeyUp
        SheetHelper.aXta_KeyUpp(ExtendedSheet, e) : Return
    End Sub

    Private Sub ExtendedSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles ExtendedSheet.LeaveCell
        SheetHelper.aXta_LeaveCel(ExtendedSheet) : Return
    End Sub

    Private Sub SettingsTabs_KeyDown(sender As Object, e As KeyEventArgs) Handles SettingsTabs.KeyDown

        ' Pressing Down on the tab strip moves focus into the sheet on the selected tab;
        ' SelectedIndex is 0-based, so index 2 becomes case 3 and focuses ExtendedSheet, while
        ' other keys and any index past 3 do nothing.
        Select Case e.KeyCode
            Case Keys.Down
                Select Case SettingsTabs.SelectedIndex + 1
                    Case 1 : BasicSheet.Focus()        '基本入力
                    Case 2 : HistorySheet.Focus()        '履歴入力
                    Case 3 : ExtendedSheet.Focus()        '拡張入力
                    Case 4 : XtaGen1.Focus()        '一般
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Converts the 0-based cell position into the 1-based numbering used by the helper calls, so
    ''' case 23 matches Position.Row 22; that row runs the "ini1" command, and every other row is
    ''' ignored.
    ''' </summary>
    Private Sub aHed_BtnGen(e As CellNotifyEventArgs)

        Dim nRow As Integer = 0       'シフト後の行 (0行目から)
        Dim nCol As Integer = 0       'シフト後の列

        nCol = e.Position.Column + 1
        nRow = e.Position.Row + 1

        Select Case nRow

            Case 23     '※※初期に戻す※※	

                DialogLauncher.RunCommand("ini1", "")

        End Select


    End Sub

    ''' <summary>
    ''' Opens the "sel1" picker in class mode with the current class preselected, then swaps the
    ''' sheets over to the picked class.
    ''' </summary>
    Private Sub aHed_ClaChg()

        Dim nClaNew As Integer = 0          'クラス変更

        SheetHelpers.ResetSelectionState()                           'クラス選択初期
        SheetHelpers.SelectionState.Kind = "cla"                     'クラス選択
        SheetHelpers.SelectionState.Selected = n2Cla                   '現在のクラス
        DialogLauncher.RunCommand("sel1", "")                    'クラス選択実行
        ' A cancelled picker returns here, leaving n2Cla and the sheets unchanged.
        If SheetHelpers.SelectionState.Entered = False Then Return          'クラス選択をキャンセル

        nClaNew = SheetHelpers.SelectionState.Selected
        ' Picking the same class returns before aHed_SetDat, so nothing is written. Otherwise
        ' aHed_SetDat runs while n2Cla still names the old class, so the edits are stored in the
        ' old class's entry; only then does n2Cla change and aHed_SetCon reload the sheets.
        If n2Cla = nClaNew Then Return

        'クラス変更時処理

        aHed_SetDat()                               '変更されたかもしれない設定

        '選択クラス変更後、それをセット

        n2Cla = nClaNew                             'クラス変更

        ' b2Chg is not touched here; edits made on the old class keep whatever the cell helpers
        ' set.
        aHed_SetCon()                               '項目コントロールセット


    End Sub

    Private Sub aHed_ClaCpy()

        ' Takes the current class's entry as last stored in HeaderTable (at load, class change,
        ' paste or save); aHed_SetDat is not called here, so cell edits made since then are not
        ' read.
        DataLoader.HeaderWork = DataLoader.HeaderTable(n2Cla)
        b2ClaCpy = True

        AppUtilities.q0Msg = "現在表示のクラス設定値を、クラス設定値クリップボードにコピーしました。" & _
                      vbNewLine & vbNewLine & _
                      "（他のクラスで、そのクラス設定値を［貼付］できます）"
        AppUtilities.q0Ttl = "■ クラス設定値コピー ■"
        ' The copy notice is always shown, whereas the paste notice depends on DiaFinishChecked.
        AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)

    End Sub

    Private Sub aHed_ClaPst()

        ' Without an earlier copy, paste shows a warning and changes nothing.
        If b2ClaCpy = False Then  '未コピーなら

            AppUtilities.q0Msg = "貼り付けるクラス設定値がありません。" & _
                          vbNewLine & vbNewLine & _
                          "（まず、貼り付けたいクラス設定値を［コピー］してください）"
            AppUtilities.q0Ttl = "■ クラス設定値貼付 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            Return
        End If


        AppUtilities.q0Msg = "クラス設定値クリップボードの設定値を、現在表示のクラスに貼り付けます。" & _
                      vbNewLine & vbNewLine & _
                      "よろしいですか？"
        AppUtilities.q0Ttl = "■ クラス設定値貼付 ■"
        ' Continues only when n_MsgBox returns 1; any other answer leaves the class untouched.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Return

        ' Replaces the whole entry of the class on screen; aHed_SetCon then redraws all four
        ' sheets from it, overwriting any unsaved cell edits for this class, and b2Chg is set so
        ' that closing asks about saving.
        DataLoader.HeaderTable(n2Cla) = DataLoader.HeaderWork

        aHed_SetCon()
        b2Chg = True

        ' The completion notice appears only when DiaFinishChecked is on.
        If DataLoader.LocalSettings.DiaFinishChecked = True Then
            AppUtilities.q0Msg = "クラス設定値を貼り付けました。"
            AppUtilities.q0Ttl = "■ クラス設定値貼付 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If

    End Sub


    ''' <summary>
    ''' Hides layout parts for features that are turned off; with MaxClasses of 1 the class group is
    ''' hidden.
    ''' </summary>
    Private Sub aHed_Edi()

        'クラスコントロール
        ClassGroup.Visible = SheetHelpers.o1Max.MaxClasses > 1

        With XtaGen1


            '一般----------------------------------------------------------------------------------------------

            .Rows(1).Hidden = Not SheetHelpers.Features.SirEnabled        '住所CD1追加CD名称設定
            ' Each XtaGen1 row is hidden when its feature flag is False, and some flags drive
            ' several rows: bZipAdr two, bMap three, bAgeYearS two, and SirEnabled four.
            ' aHed_SetCon and aHed_SetDat write and read XtaGen1 without checking these flags, so
            ' values on hidden rows still pass through a save.
            .Rows(4).Hidden = Not SheetHelpers.Features.bNot        '項目値が0の時は空欄にする行 追加機能行
            .Rows(6).Hidden = Not SheetHelpers.Features.BarcodeGenerate        'バーコードGSを生成する
            .Rows(8).Hidden = Not SheetHelpers.Features.bZipAdr        '郵便/住所対応行
            .Rows(9).Hidden = Not SheetHelpers.Features.bZipAdr
            .Rows(10).Hidden = Not SheetHelpers.Features.SirEnabled
            .Rows(11).Hidden = Not SheetHelpers.Features.SirEnabled
            .Rows(12).Hidden = Not SheetHelpers.Features.SirEnabled
            .Rows(14).Hidden = Not SheetHelpers.Features.MailEnabled        'MAIL
            .Rows(16).Hidden = Not SheetHelpers.Features.Browse        'WEB
            .Rows(17).Hidden = Not SheetHelpers.Features.bMap
            .Rows(18).Hidden = Not SheetHelpers.Features.bMap
            .Rows(19).Hidden = Not SheetHelpers.Features.bMap
            .Rows(20).Hidden = Not SheetHelpers.Features.bAgeYearS
            .Rows(21).Hidden = Not SheetHelpers.Features.bAgeYearS
            .Rows(22).Hidden = Not SheetHelpers.Features.SkdEnabled        'スケジュール

        End With

    End Sub

    ''' <summary>
    ''' Applies the form style, then sets up each sheet in turn and sizes the form to the screen
    ''' height.
    ''' </summary>
    Private Sub aHed_Prp()

        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        SettingsTabs.Dock = DockStyle.Fill

        ' Each of the four sheets gets this same aXta_IniStr call and the same five
        ' CurrentSettings values right before its InitializeSheet call; a new sheet added here
        ' needs the same sequence.
        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))     '初期スタイル定義

        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = True
        SheetHelper.CurrentSettings.nScrBar = 5
        SheetHelper.CurrentSettings.BorderStyleIndex = 2

        SheetHelper.InitializeSheet(BasicSheet)                        '初期化


        SheetHelper.aXta_RowClr(BasicSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)     'アクティブ非アクティブ色
        SheetHelper.ClearColors(BasicSheet, 1, -1, Color.White, Color.FromArgb(0, 64, 0), False)
        SheetHelper.ClearColors(BasicSheet, 2, -1, Color.White, Color.FromArgb(0, 64, 0), False)
        SheetHelper.ClearColors(BasicSheet, 6, -1, Color.White, Color.Black, False)
        SheetHelper.ClearColors(BasicSheet, 7, -1, Color.White, Color.Black, False)

        With BasicSheet

            ' The three bands cover columns 0–11, 12–23 and 24–35, twelve each, across the same
            ' two rows.
            .CellRange = New Range(5, 0, 6, 11) : .CellBackColor = Color.FromArgb(80, 80, 0)     '月日
            .CellRange = New Range(5, 12, 6, 23) : .CellBackColor = Color.FromArgb(64, 0, 0)      '時間開始
            .CellRange = New Range(5, 24, 6, 35) : .CellBackColor = Color.FromArgb(0, 0, 64)    '時間終了

            SheetHelper.aXta_FmtTxt(BasicSheet, 4, -1, True, 60, False)     'クラス
            SheetHelper.aXta_FmtTxt(BasicSheet, 9, -1, True, 60, False)     'クラス

            .Dock = DockStyle.Fill

        End With


        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))     '初期スタイル定義

        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = True
        SheetHelper.CurrentSettings.nScrBar = 5
        SheetHelper.CurrentSettings.BorderStyleIndex = 2

        SheetHelper.InitializeSheet(HistorySheet)                        '初期化
        SheetHelper.aXta_RowClr(HistorySheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)     'アクティブ非アクティブ色

        With HistorySheet
            SheetHelper.aXta_FmtTxt(HistorySheet, 2, -1, True, 60, False)
            .Dock = DockStyle.Fill
        End With

        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))

        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = True
        SheetHelper.CurrentSettings.nScrBar = 5
        SheetHelper.CurrentSettings.BorderStyleIndex = 2

        SheetHelper.InitializeSheet(ExtendedSheet)                         '初期化
        SheetHelper.aXta_RowClr(ExtendedSheet, AppData.o1ClrEdt1, AppData.o1ClrEdt2)        'アクティブ非アクティブ色

        With ExtendedSheet
            SheetHelper.aXta_FmtTxt(ExtendedSheet, 1, -1, True, 60, False)
            .Dock = DockStyle.Fill
        End With


        SheetHelper.aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))

        SheetHelper.CurrentSettings.nOprMod = 11
        SheetHelper.CurrentSettings.CellEditEnabled = True
        SheetHelper.CurrentSettings.bResizeCol = True
        SheetHelper.CurrentSettings.nScrBar = 5
        SheetHelper.CurrentSettings.BorderStyleIndex = 2

        SheetHelper.InitializeSheet(XtaGen1)                        '初期化


        With XtaGen1
            .Dock = DockStyle.Fill
        End With

        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        BottomLabel.Text = "項目に関する値を設定できます。"

        Dim nScrHgt As Integer = 0          '画面解像度 高さ

        ' nScrHgt starts at 0 and comes back filled by a_ScreenSiz; the form takes 95% of it, so
        ' 1080 gives CInt(1026.0) = 1026. The 600-pixel MinimumSize overrides small screens: 600
        ' would give 570, which WinForms raises to 600.
        AppUtilities.a_ScreenSiz(1, 0, nScrHgt)   '初期最大化時

        With Me
            .MinimumSize = New Size(910, 600)       '最小サイズ
            .Height = CInt(nScrHgt * 0.95)
        End With

    End Sub

    ''' <summary>
    ''' Copies HeaderTable(n2Cla) into all four sheets; every range and cell used here must match
    ''' aHed_SetDat exactly, or values load into one cell and save from another.
    ''' </summary>
    Private Sub aHed_SetCon()

        ' The flag is cleared for the whole fill and set again only at the end.
        AppUtilities.EventsEnabled = False

        ' The class label comes from AppData.q1ClaA, indexed by the same n2Cla as HeaderTable.
        ClassLabel.Text = AppData.q1ClaA(n2Cla)          'クラス名

        With BasicSheet

            '1行目
            SheetHelper.aXta_SetClpFlx(BasicSheet, 3, 1, 3, 36, DataLoader.HeaderTable(n2Cla).ClipboardAas1, 1, False)
            ' BasicSheet rows 3–5 and 8–9 take 36 cells each, columns 1 to 36.
            SheetHelper.aXta_SetClpFlx(BasicSheet, 4, 1, 4, 36, DataLoader.HeaderTable(n2Cla).ClipboardHed1, 1, False)
            SheetHelper.aXta_SetClpFlx(BasicSheet, 5, 1, 5, 36, DataLoader.HeaderTable(n2Cla).ClipboardIme, 1, False)

            SheetHelper.aXta_SetClpFlx(BasicSheet, 8, 1, 8, 36, DataLoader.HeaderTable(n2Cla).ClipboardAas2, 1, False)
            SheetHelper.aXta_SetClpFlx(BasicSheet, 9, 1, 9, 36, DataLoader.HeaderTable(n2Cla).ClipboardHed2, 1, False)
            ' Rows 10 and 11 use only columns 13 to 24, twelve cells each.
            SheetHelper.aXta_SetClpFlx(BasicSheet, 10, 13, 10, 24, DataLoader.HeaderTable(n2Cla).ClipboardNumKta, 1, False)
            SheetHelper.aXta_SetClpFlx(BasicSheet, 11, 13, 11, 24, DataLoader.HeaderTable(n2Cla).ClipboardNumCma, 1, False)

        End With


        With HistorySheet

            ' HistorySheet uses five rows of eight cells each, columns 1 to 8.
            SheetHelper.aXta_SetClpFlx(HistorySheet, 1, 1, 1, 8, DataLoader.HeaderTable(n2Cla).ClipboardAahDsp, 1, False)
            SheetHelper.aXta_SetClpFlx(HistorySheet, 2, 1, 2, 8, DataLoader.HeaderTable(n2Cla).ClipboardAahHed, 1, False)
            SheetHelper.aXta_SetClpFlx(HistorySheet, 3, 1, 3, 8, DataLoader.HeaderTable(n2Cla).ClipboardAahIme, 1, False)
            SheetHelper.aXta_SetClpFlx(HistorySheet, 4, 1, 4, 8, DataLoader.HeaderTable(n2Cla).ClipboardAahKta, 1, False)
            SheetHelper.aXta_SetClpFlx(HistorySheet, 5, 1, 5, 8, DataLoader.HeaderTable(n2Cla).ClipboardAahCma, 1, False)

        End With

        With ExtendedSheet

            SheetHelper.aXta_SetClpFlx(ExtendedSheet, 1, 1, 1, 4, DataLoader.HeaderTable(n2Cla).ClipboardXpdHed, 1, False)
            SheetHelper.aXta_SetBol(ExtendedSheet, 2, 1, DataLoader.HeaderTable(n2Cla).XpdImeEnabled)
            ' Combo cells take a 1-based index while the stored counts are 0-based, so 1 is added
            ' here and aHed_SetDat subtracts it again: a stored 0 selects the first item, and a
            ' stored 3 shows index 4 and is read back as 3.
            SheetHelper.aXta_SetCbo(ExtendedSheet, 3, 3, DataLoader.HeaderTable(n2Cla).XpdKtaCount + 1)
            SheetHelper.aXta_SetBol(ExtendedSheet, 4, 3, DataLoader.HeaderTable(n2Cla).XpdCmaEnabled)

        End With

        With XtaGen1

            SheetHelper.aXta_SetBol(XtaGen1, 1, 1, DataLoader.HeaderTable(n2Cla).bNumZero)
            SheetHelper.aXta_SetBol(XtaGen1, 1, 2, DataLoader.HeaderTable(n2Cla).SirCopEnabled)
            SheetHelper.aXta_SetBol(XtaGen1, 1, 3, DataLoader.HeaderTable(n2Cla).AahAasEnabled)

            ' XtaGen1 rows 5 to 22 are combos with the same +1 shift; rows 1 to 3 are check
            ' values.
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 5, DataLoader.HeaderTable(n2Cla).nHedNot + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 6, DataLoader.HeaderTable(n2Cla).nHedNotX + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 7, DataLoader.HeaderTable(n2Cla).HedBcdCount + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 8, DataLoader.HeaderTable(n2Cla).HedBcdXCount + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 9, DataLoader.HeaderTable(n2Cla).nHedZip + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 10, DataLoader.HeaderTable(n2Cla).HedAdrCount + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 11, DataLoader.HeaderTable(n2Cla).HedSir1Count + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 12, DataLoader.HeaderTable(n2Cla).HedSir2Count + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 13, DataLoader.HeaderTable(n2Cla).HedSir3Count + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 14, DataLoader.HeaderTable(n2Cla).HedCtiCount + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 15, DataLoader.HeaderTable(n2Cla).HedMalCount + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 16, DataLoader.HeaderTable(n2Cla).HedMalXCount + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 17, DataLoader.HeaderTable(n2Cla).nHedUrl + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 18, DataLoader.HeaderTable(n2Cla).HedAdr1Count + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 19, DataLoader.HeaderTable(n2Cla).HedAdr2Count + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 20, DataLoader.HeaderTable(n2Cla).HedAdr3Count + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 21, DataLoader.HeaderTable(n2Cla).nHedAge + 1)
            SheetHelper.aXta_SetCbo(XtaGen1, 1, 22, DataLoader.HeaderTable(n2Cla).nHedYearS + 1)

        End With

        AppUtilities.EventsEnabled = True

    End Sub

    ''' <summary>
    ''' Writes every sheet back into HeaderTable(n2Cla) as it stands when called, which is why
    ''' aHed_ClaChg calls it before changing n2Cla; all four sheets are read whether their tab is
    ''' shown or not.
    ''' </summary>
    Private Sub aHed_SetDat()

        With DataLoader.HeaderTable(n2Cla)

            '1行目
            .ClipboardAas1 = SheetHelper.GetClipboardText(BasicSheet, 3, 1, 3, 36, 1)
            .ClipboardHed1 = SheetHelper.GetClipboardText(BasicSheet, 4, 1, 4, 36, 1)
            .ClipboardIme = SheetHelper.GetClipboardText(BasicSheet, 5, 1, 5, 36, 1)

            .ClipboardAas2 = SheetHelper.GetClipboardText(BasicSheet, 8, 1, 8, 36, 1)
            .ClipboardHed2 = SheetHelper.GetClipboardText(BasicSheet, 9, 1, 9, 36, 1)
            .ClipboardNumKta = SheetHelper.GetClipboardText(BasicSheet, 10, 13, 10, 24, 1)
            .ClipboardNumCma = SheetHelper.GetClipboardText(BasicSheet, 11, 13, 11, 24, 1)

            .ClipboardAahDsp = SheetHelper.GetClipboardText(HistorySheet, 1, 1, 1, 8, 1)
            .ClipboardAahHed = SheetHelper.GetClipboardText(HistorySheet, 2, 1, 2, 8, 1)
            .ClipboardAahIme = SheetHelper.GetClipboardText(HistorySheet, 3, 1, 3, 8, 1)
            .ClipboardAahKta = SheetHelper.GetClipboardText(HistorySheet, 4, 1, 4, 8, 1)
            .ClipboardAahCma = SheetHelper.GetClipboardText(HistorySheet, 5, 1, 5, 8, 1)

            .ClipboardXpdHed = SheetHelper.GetClipboardText(ExtendedSheet, 1, 1, 1, 4, 1)
            .XpdImeEnabled = SheetHelper.bXta_Get(ExtendedSheet, 2, 1)
            ' Undoes the +1 applied in aHed_SetCon, turning the 1-based combo index back into the
            ' stored 0-based value.
            .XpdKtaCount = SheetHelper.GetComboIndex(ExtendedSheet, 3, 3) - 1
            .XpdCmaEnabled = SheetHelper.bXta_Get(ExtendedSheet, 4, 3)

            .bNumZero = SheetHelper.bXta_Get(XtaGen1, 1, 1)
            .SirCopEnabled = SheetHelper.bXta_Get(XtaGen1, 1, 2)
            .AahAasEnabled = SheetHelper.bXta_Get(XtaGen1, 1, 3)

            ' Same -1 shift for XtaGen1 rows 5 to 22, which must mirror the +1 in aHed_SetCon row
            ' for row.
            .nHedNot = SheetHelper.GetComboIndex(XtaGen1, 1, 5) - 1
            .nHedNotX = SheetHelper.GetComboIndex(XtaGen1, 1, 6) - 1
            .HedBcdCount = SheetHelper.GetComboIndex(XtaGen1, 1, 7) - 1
            .HedBcdXCount = SheetHelper.GetComboIndex(XtaGen1, 1, 8) - 1
            .nHedZip = SheetHelper.GetComboIndex(XtaGen1, 1, 9) - 1
            .HedAdrCount = SheetHelper.GetComboIndex(XtaGen1, 1, 10) - 1
            .HedSir1Count = SheetHelper.GetComboIndex(XtaGen1, 1, 11) - 1
            .HedSir2Count = SheetHelper.GetComboIndex(XtaGen1, 1, 12) - 1
            .HedSir3Count = SheetHelper.GetComboIndex(XtaGen1, 1, 13) - 1
            .HedCtiCount = SheetHelper.GetComboIndex(XtaGen1, 1, 14) - 1
            .HedMalCount = SheetHelper.GetComboIndex(XtaGen1, 1, 15) - 1
            .HedMalXCount = SheetHelper.GetComboIndex(XtaGen1, 1, 16) - 1
            .nHedUrl = SheetHelper.GetComboIndex(XtaGen1, 1, 17) - 1
            .HedAdr1Count = SheetHelper.GetComboIndex(XtaGen1, 1, 18) - 1
            .HedAdr2Count = SheetHelper.GetComboIndex(XtaGen1, 1, 19) - 1
            .HedAdr3Count = SheetHelper.GetComboIndex(XtaGen1, 1, 20) - 1
            .nHedAge = SheetHelper.GetComboIndex(XtaGen1, 1, 21) - 1
            .nHedYearS = SheetHelper.GetComboIndex(XtaGen1, 1, 22) - 1

        End With

    End Sub

    ''' <summary>
    ''' Returns True only when DataLoader.SaveData succeeds; FormClosing keeps the form open on
    ''' False.
    ''' </summary>
    Private Function bHed_Sve() As Boolean

        ' False is preset through the function name, so the early exit below returns False.
        bHed_Sve = False        'エラー時

        ' The sheets hold edits for the class on screen that are not yet in HeaderTable, so they
        ' are stored first; other classes reached HeaderTable when the user left them.
        aHed_SetDat()           '表示されていない場合もあるので決定値をすべてフィールドに保持

        ' Array assignment makes Headers refer to the same array as HeaderTable, and this happens
        ' before SaveData is called.
        DataLoader.Headers = DataLoader.HeaderTable  '項目情報コピー

        ' Runs after Headers has been replaced and before the write.
        SheetHelpers.aZzc_ClpDiv()                       'クリップボード区切り追加

        ' On failure b2Chg stays set, so the form keeps asking about saving on close.
        If DataLoader.SaveData("hed", "", "") = False Then
            Return False        'エラーなのでキャンセル
        End If

        ' Headers is formatted only after a successful write, and b2Chg is cleared so that closing
        ' no longer asks.
        SheetHelpers.FormatHeaders("all")

        b2Chg = False

        If DataLoader.LocalSettings.DiaFinishChecked = True Then
            AppUtilities.q0Msg = "保存しました。"
            AppUtilities.q0Ttl = "■ ファイル保存 ■"
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(1, AppUtilities.q0Msg, AppUtilities.q0Ttl, 10, True)
        End If

        Return True    '正常終了


    End Function


End Class
