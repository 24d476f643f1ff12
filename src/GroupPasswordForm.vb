Imports System.Windows.Forms
Imports Deposits.SheetHelper
''' <summary>
''' A modal password check that accepts the group password, or a manager password, before closing
''' with GroupPasswordTemp.SameAsSaved set True. Load clears that flag and styles the one-row sheet.
''' Shown then writes the group name into cell (1, 1), and the user types into cell (1, 2). Pressing
''' Enter in the sheet or clicking BtnEnt1 runs aPwg_Ent, which compares the input against the
''' system password, the manager value and the saved group password. The form state comes from
''' GroupPasswordTemp (Managed, Group, SavedPassword), which lives outside the form. Closing by
''' BtnEsc1 or the window leaves SameAsSaved False.
''' </summary>
Public Class GroupPasswordForm
    Private Const z2FrmTtl As String = "グループパスワード入力"

#Region " フォームロード時の動作 "

    '****************************************
    '*		フォーム・メニュー・コントロール	*
    '****************************************
    Private Sub pwg1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' GroupPasswordTemp is shared state outside the form, so the flag is reset on every load.
        ' A True left from an earlier run would otherwise read as an accepted password when this
        ' form is cancelled.
        GroupPasswordTemp.SameAsSaved = False                                          'S.M.Eロジックを取り込んだのか。（初期値＝false）

        a_FrmHid(Me)                                                            'フォームを隠す

        aPwg_Prp()                                                              'フォームプロパティ設定

    End Sub
    Private Sub pwg1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' This runs in Shown rather than Load so the sheet has already been set up by aPwg_Prp.
        ' Groups is indexed by GroupPasswordTemp.Group, so that value must be a valid index before
        ' the form opens.
        aPwg_SetCon()                                                           'サブシステムとグループとパスワード種別を表示する

        Me.Cursor = Cursors.Default
        a_FrmCtr(Me, False)
    End Sub

    '****************************************
    '*		コントロール使用時の処理		*
    '****************************************
    Private Sub BtnEnt1_Click(sender As Object, e As EventArgs) Handles BtnEnt1.Click    '決定をクリック！
        aPwg_Ent()
    End Sub
    Private Sub BtnEsc1_Click(sender As Object, e As EventArgs) Handles BtnEsc1.Click    '終了をクリック！
        Me.Close()
    End Sub
    Private Sub BtnHlp1_Click(sender As Object, e As EventArgs) Handles HelpButton.Click    'ヘルプをクリック！
        ShowHelpTopic(Me, "pwg1")
    End Sub

    '****************
    '*  スプレッド  *
    '****************
#Region " スプレッドコントロールイベント処理 "

    Private Sub XtaCHk1_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles PasswordSheet.CellNotify   'セル入力通知
        Dim xEkc As Boolean = False         'エンターキー押されたか？(true=押された)
        Dim xShf As Boolean = False         'シフトキー押されていたか(true=押されていた)
        Dim xAdd As Boolean = False         '追加行全溶析操作フラグ

        OnCellNotify(PasswordSheet, e, 1, xShf, xEkc, xAdd)
    End Sub
    Private Sub XtaCHk1_ColumnWidthChanged(sender As Object, e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles PasswordSheet.ColumnWidthChanged      '列幅が変わった
        aXta_ColWid(PasswordSheet)
    End Sub
    Private Sub XtaCHk1_GotFocus(sender As Object, e As EventArgs) Handles PasswordSheet.GotFocus                                                                 'GotFocus
        SheetHelper.OnGotFocus(PasswordSheet)
    End Sub
    Private Sub XtaCHk1_KeyDown(sender As Object, e As KeyEventArgs) Handles PasswordSheet.KeyDown                                                                'キー押
        Dim xEkc As Boolean = False         'エンターキー押されたか？(true=押された)
        Dim xShf As Boolean = False         'シフトキー押されていたか(true=押されていた)

        ' The 11 passed here matches the nOprMod = 11 set in aPwg_Prp. When the helper reports
        ' Enter through xEkc, the click is simulated so the keyboard takes exactly the same path
        ' as the button.
        aXta_KeyDwn(PasswordSheet, e, 11, xEkc, xShf)
        If xEkc Then
            '決定
            BtnEnt1.PerformClick()
        End If
    End Sub
    Private Sub XtaCHk1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PasswordSheet.KeyPress                                                            'キープレス
        Dim xSkp As Boolean = False

        aXta_KeyPrs(e, xSkp)
    End Sub
    Private Sub XtaCHk1_KeyUp(sender As Object, e As KeyEventArgs) Handles PasswordSheet.KeyUp                                                                    'キーアップ
        aXta_KeyUpp(PasswordSheet, e)
    End Sub
    Private Sub XtaCHk1_LeaveCell(sender As Object, e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles PasswordSheet.LeaveCell                         'スプレッドからの脱出時の処理。入力セルが編集中ならば入力セルを表示モードに戻し、イベントをキャンセルする
        aXta_LeaveCel(PasswordSheet)
    End Sub

#End Region

#End Region

#Region " ローカル関数 "

    '****************************************
    '*		決定ボタンの処理				*
    '****************************************
    Private Sub aPwg_Ent()
        Dim xInpPwg As String = ""
        Dim qSys As String = ""

        '***入力パスワード取得***
        qSys = AppData.qZza_SysPwd()                                            'システムパスワードを返す(No.3)

        ' Cell (1, 2) is the input cell that aXta_FmtTxt formats as text and that every rejection
        ' branch below returns the cursor to.
        xInpPwg = qXta_Get(PasswordSheet, 1, 2, 1, False)                       '入力パスワード取得

        ' Select Case takes the first matching Case in order. If the input equals both the system
        ' password and the group password, the disclosure branch wins. A manager value equal to
        ' the saved group password is also accepted even when Managed is True.
        Select Case xInpPwg                                                     '入力パスワードの内容の判定
            '＜システムパスワード(No.3)と同じ＞
            Case qSys
                ' The saved group password is put into message 41 and shown, but the entry is not
                ' accepted. The user stays on the form and must type the password again.
                qPwg_Dsp(41, GroupPasswordTemp.SavedPassword)                         'パスワード特別開示
                MoveActive(PasswordSheet, 1, 2)                                 '重度到達時編集不能のため、セルポインタを移動する(それ以外は無効)
                PasswordSheet.Focus()                                           'コントロールにフォーカスを設定
                Exit Sub                                                        'パスワードの特別開示後は再入力してもらう

                '＜管理パスワードと同じ＞
            Case o1App.PasswordManagerValue
                ' No Exit Sub follows, so control leaves the Select and reaches the acceptance at
                ' the end. This match is accepted whether or not Managed is set.
                o1App.PasswordManagerEnabled = True                                            '特別版メニュー起動フラグに　ONを設定する
                '＜グループパスワードと同じ＞
            Case GroupPasswordTemp.SavedPassword
                ' In managed mode the plain group password is refused, which matches the
                ' instruction text set in aPwg_Prp. For example, with Managed True, typing
                ' SavedPassword shows the mismatch message and the form stays open.
                If GroupPasswordTemp.Managed = True Then
                    qPwg_Dsp(21, "")                                            '入力パスワード違いエラーメッセージを表示する
                    MoveActive(PasswordSheet, 1, 2)                             '重度到達時編集不能のため、セルポインタを移動する(それ以外は無効)
                    PasswordSheet.Focus()                                       'コントロールにフォーカスを設定
                    Exit Sub
                End If
            ' Any input matching none of the three values, including one left blank, is handled
            ' the same way as a wrong password.
            Case Else
                qPwg_Dsp(21, "")                                                '入力パスワード違いエラーメッセージを表示する
                MoveActive(PasswordSheet, 1, 2)                                 '重度到達時編集不能のため、セルポインタを移動する(それ以外は無効)
                PasswordSheet.Focus()                                           'コントロールにフォーカスを設定
                Exit Sub
        End Select
        '***入力チェックOK***
        GroupPasswordTemp.SameAsSaved = True
        ' Only the manager-value match and an unmanaged group-password match reach this point,
        ' each with SameAsSaved already set True.
        Me.Close()
    End Sub

    '****************************************
    '*		フォームプロパティの設定		*
    '****************************************
    Private Sub aPwg_Prp()
        ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)                       'フォームタイトル
        aXta_IniStr(AppData.o1XtaClrA(1), AppData.o1XtaClrA(2), AppData.o1XtaClrA(3))   'スプレッドプロパティ用構造体初期化(通常の色)
        With CurrentSettings
            .nOprMod = 11                                                       '操作モード(11:パスワード入力)
            .CellEditEnabled = True                                                     'セル移動後すぐに編集モードに入る(true:する/false:しない)初期値=false
            .bResizeCol = False                                                 '列幅変更(can't)
            .nScrBar = 0                                                        'スクロールバー(0:無/1:垂直/2:水平/3:両方)
            .BorderStyleIndex = 0                                                        '境界線の表示(初期値=0:境界なし/1:通常)
            .nRowHei = -1                                                       '行の高さ(-1を指定すると文字の大きさで決定)
        End With
        ' CurrentSettings is filled in before this call, and the cell formats and colours below
        ' are applied only after the sheet is initialized.
        InitializeSheet(PasswordSheet)                                          'スプレッドセルの初期化

        aXta_FmtTxt(PasswordSheet, 1, 2, False, 60, True)                       'セルのテキスト形式
        ClearColors(PasswordSheet, 1, 1, Color.Black, Color.Gainsboro, False)   '見出しクリア
        ClearColors(PasswordSheet, 1, 2, Color.Black, AppData.o1ClrEdt1, False) '入力欄クリア

        ' Only the caption and the instruction label change in managed mode. BottomLabel is set to
        ' the same text in both modes.
        If GroupPasswordTemp.Managed = True Then
            PasswordSheet.RowHeaders(0, 1).Caption = "管理パスワード"
            InstructionLabel.Text = "管理パスワードを入力してください。（利用パスワード不可）"
        End If
        BottomLabel.Text = "グループパスワードを英数字で入力してください。"

        ' TopMost keeps this dialog above the application's other windows while it waits for
        ' input.
        TopMost = True
        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
    End Sub

    '****************************************
    '*		サブシステムとグループとパスワード種別を表示する
    '****************************************
    Private Sub aPwg_SetCon()
        aXta_SetTxt(PasswordSheet, 1, 1, Groups(GroupPasswordTemp.Group).GroupName, 1)     'グループ名
    End Sub

    '****************************************
    '*		パスワードエラーメッセージを表示する
    '****************************************
    Private Sub qPwg_Dsp(nKnd As Integer, qAdd As String)
        ' The nKnd value chooses the message. For 11 and 21, qAdd is placed before the word for
        ' password, so aPwg_Ent's empty qAdd gives the plain wording. For 41, qAdd is the password
        ' itself, shown inside the 「」 brackets. Any other nKnd shows nothing.
        Select Case nKnd
            Case 11                                                             'パスワード未入力
                q0Msg = qAdd & "パスワードが入力されていません。" & vbCrLf & vbCrLf
                q0Msg = q0Msg & qAdd & "パスワードを入力してください。"

                q0Ttl = "■ パスワード未入力 ■"
                ' DummyCount receives the n_MsgBox result, but nothing in this form reads it.
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)                'パスワード未入力
            Case 21                                                             '入力パスワード違い
                q0Msg = qAdd & "パスワードが違います。" & vbCrLf & vbCrLf & "正しい" & qAdd & "パスワードを入力してください。"

                q0Ttl = "■ パスワード相違 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)                '入力パスワード違い
            Case 41                                                             'パスワードを特別開示する
                q0Msg = "★注意★ 管理者パスワードは、「" & qAdd & "」です。" & vbCrLf & vbCrLf
                q0Msg += "今後は、忘れないようにお願い申しあげます。"

                q0Ttl = "■ パスワード特別開示 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)                'パスワード特別開示
        End Select
    End Sub

#End Region


End Class
