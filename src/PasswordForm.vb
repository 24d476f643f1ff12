''' <summary>
''' Shows a password dialog in one of two modes chosen by PasswordState.Kind. With "sve" it manages
''' the saved password: the user enters the current one if any, then a new one twice, and can save
''' or delete it through SaveData. In any other mode it is a login check: it shows the machine name,
''' takes one password, and may offer a check cell that updates Features.MynumberKind. Load builds
''' the layout and sheets (aPwd_Prp) before Shown fills in the first values (aPwd_SetCon), and the
''' Enter and Delete buttons then validate input through aPwd_Ent and aPwd_Pwx. Both mode branches
''' share PasswordState and report every outcome through the numbered messages in qPwd_Dsp.
''' </summary>
Public Class PasswordForm
    '=========================================================================================
    '   Form       : PasswordForm
    '   Description: 稼動パスワード管理窓（親：stt1）
    '                パスワードログイン窓（親：prg1）
    '-----------------------------------------------------------------------------------------
    '   Create     : 2010.01.01(Fri)〜
    '   Update     : 2015.03.26(Thu)
    '=========================================================================================
    '-----------------------------------------------------------------------------------------
    '   共通定数宣言
    '-----------------------------------------------------------------------------------------
    Const z2FrmTtl = "稼動パスワード"

    '=========================================================================================
    '   パスワード管理処理
    '=========================================================================================
    '-----------------------------------------------------------------------------------------
    '   フォームロード
    '-----------------------------------------------------------------------------------------
    Private Sub PasswordForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '==============================
        '   消去処理
        '==============================
        PasswordState.SameAsSaved = False
        '==============================
        '   初期設定
        '==============================
        Call a_FrmHid(Me)
        ' Runs after SameAsSaved is reset and the form is hidden, so the sheet layout, row counts
        ' and labels are fixed before the form first appears; aPwd_SetCon relies on the row count
        ' chosen here.
        aPwd_Prp()
    End Sub
    '-----------------------------------------------------------------------------------------
    '    フォームシェイプ
    '-----------------------------------------------------------------------------------------
    Private Sub PasswordForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Filled on Shown rather than Load because it writes into cells that aPwd_Prp has only
        ' just initialized, and it reads CheckSheet.MaxRows as aPwd_Prp left it.
        aPwd_SetCon()
        Me.Cursor = Cursors.Default
        ' Centres the form only after its content is set, since aPwd_Prp changes
        ' MainContainer.Height and so the final size.
        Call a_FrmCtr(Me, False)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   ボタン：決定
    '-----------------------------------------------------------------------------------------
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        ' All validation, saving and closing happen inside aPwd_Ent; on any failed check the form
        ' stays open with focus on the cell to correct.
        aPwd_Ent()
    End Sub
    '-----------------------------------------------------------------------------------------
    '   ボタン：取消...実行中止(Close)
    '-----------------------------------------------------------------------------------------
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        ' Closing here leaves PasswordState.SameAsSaved at the False set in Load, so the caller
        ' sees a cancelled login.
        Me.Close()
    End Sub
    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        ' Opens the help topic keyed "pwd1" for this form in both modes.
        Call ShowHelpTopic(Me, "pwd1")
    End Sub
    '-----------------------------------------------------------------------------------------
    '   ボタン：パスワード削除
    '-----------------------------------------------------------------------------------------
    Private Sub DeletePasswordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeletePasswordButton.Click
        ' The confirmation, the optional current-password check, the removal and the closing are
        ' all handled by aPwd_Pwx.
        aPwd_Pwx()
    End Sub
    '=========================================================================================
    '   表画面操作
    '   1.共通設定
    '   2.入力（キー、セル）
    '   3.チェック（キー、セル）
    '   4.テーブル
    '=========================================================================================
    '-----------------------------------------------------------------------------------------
    '   表３：セル区画通知
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles CheckSheet.CellNotify
        '==============================================================================
        '   3-1-1. 定数宣言
        '       1. OnCellNotify
        '           bUpd
        '           bInp
        '           bEsc
        '==============================================================================
        Dim bUpd As Boolean = False
        ' The three flags are filled by OnCellNotify, but this handler reads none of them
        ' afterwards.
        Dim bInp As Boolean = False
        Dim bEsc As Boolean = False
        '==============================================================================
        '   3-1-2. 機能処理
        '       1. セルイベント処理
        '==============================================================================
        Call OnCellNotify(CheckSheet, e, 1, bInp, bUpd, bEsc)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表１：列幅変更通知
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles CheckSheet.ColumnWidthChanged
        '==============================================================================
        '   1-2-1. 機能処理
        '       1. 列幅変更処理
        '==============================================================================
        Call aXta_ColWid(CheckSheet)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表３：フォーカスが当たったきに発生
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckSheet.GotFocus
        '==============================================================================
        '   1-2-2. 機能処理
        '       1. フォーカスセル
        '==============================================================================
        Call SheetHelper.OnGotFocus(CheckSheet)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表３：操作（ファンクションキー）
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckSheet.KeyDown
        ' Output flags for aXta_KeyDwn; only bFnc is acted on below.
        Dim bFnc As Boolean = False
        Dim bEsc As Boolean = False
        '==============================================================================
        '   2-2-1. 機能処理
        '       1. キーイベント処理
        '==============================================================================
        Call aXta_KeyDwn(CheckSheet, e, 11, bFnc, bEsc)
        ' When aXta_KeyDwn, called with mode 11, reports a function key through bFnc, the key acts
        ' like the Enter button, so login can be confirmed from inside the sheet.
        If bFnc = True Then
            BtnEnt1.PerformClick()
        End If
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表３：操作（キーパッド及び文字キー）
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckSheet.KeyPress
        ' bRinp is filled by aXta_KeyPrs and not used further here.
        Dim bRinp As Boolean = False
        '==============================================================================
        '   2-2-2. 機能処理
        '       1. キー押下処理
        '==============================================================================
        Call aXta_KeyPrs(e, bRinp)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表３：操作（ファンクションキー）
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CheckSheet.KeyUp
        '==============================================================================
        '   2-1-2. 機能処理
        '       1. キーアップ処理
        '==============================================================================
        Call aXta_KeyUpp(CheckSheet, e)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表３：セル区画脱出
    '-----------------------------------------------------------------------------------------
    Private Sub CheckSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles CheckSheet.LeaveCell
        '==============================================================================
        '   3-1-2. 機能処理
        '       1. セル脱出処理
        '==============================================================================
        Call aXta_LeaveCel(CheckSheet)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：セル区画通知
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles SaveSheet.CellNotify
        '==============================================================================
        '   3-1-1. 定数宣言
        '       1. OnCellNotify
        '           bUpd
        '           bInp
        '           bEsc
        '==============================================================================
        Dim bUpd As Boolean = False
        ' Same flag set as the CheckSheet handler; the results are likewise unused.
        Dim bInp As Boolean = False
        Dim bEsc As Boolean = False
        '==============================================================================
        '   3-1-2. 機能処理
        '       1. セルイベント処理
        '==============================================================================
        Call OnCellNotify(SaveSheet, e, 1, bInp, bUpd, bEsc)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：列幅変更通知
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_ColumnWidthChanged(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) Handles SaveSheet.ColumnWidthChanged
        '==============================================================================
        '   1-2-1. 機能処理
        '       1. 列幅変更処理
        '==============================================================================
        Call aXta_ColWid(SaveSheet)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：フォーカスが当たったきに発生
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveSheet.GotFocus
        '==============================================================================
        '   1-2-2. 機能処理
        '       1. フォーカスセル
        '==============================================================================
        Call SheetHelper.OnGotFocus(SaveSheet)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：操作（ファンクションキー）
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveSheet.KeyDown
        ' Unlike CheckSheet, this handler ignores bFnc, so a function key on SaveSheet does not
        ' click the Enter button from here.
        Dim bFnc As Boolean = False
        Dim bEsc As Boolean = False
        '==============================================================================
        '   2-2-1. 機能処理
        '       1. キーイベント処理
        '==============================================================================
        Call aXta_KeyDwn(SaveSheet, e, 11, bFnc, bEsc)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：操作（キーパッド及び文字キー）
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SaveSheet.KeyPress
        ' bRinp is filled by aXta_KeyPrs and not used further here.
        Dim bRinp As Boolean = False
        '==============================================================================
        '   2-2-2. 機能処理
        '       1. キー押下処理
        '==============================================================================
        Call aXta_KeyPrs(e, bRinp)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：操作（ファンクションキー）
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveSheet.KeyUp
        '==============================================================================
        '   2-1-2. 機能処理
        '       1. キーアップ処理
        '==============================================================================
        Call aXta_KeyUpp(SaveSheet, e)
    End Sub
    '-----------------------------------------------------------------------------------------
    '   表２：セル区画脱出
    '-----------------------------------------------------------------------------------------
    Private Sub SaveSheet_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) Handles SaveSheet.LeaveCell
        '==============================================================================
        '   3-1-2. 機能処理
        '       1. セル脱出処理
        '==============================================================================
        Call aXta_LeaveCel(SaveSheet)
    End Sub
    '=========================================================================================
    '   初期設定処理
    '   1. 　パスワード初期設定
    '   2. 　パスワード設定
    '=========================================================================================
    '-----------------------------------------------------------------------------------------
    '   1. 　パスワード初期設定
    '-----------------------------------------------------------------------------------------
    Private Sub aPwd_Ent()
        '------------------------------------------------------------------------------
        '   1-1.　定義・設定
        '------------------------------------------------------------------------------
        Dim qChk1 As String = ""
        Dim qSve2 As String = ""
        Dim qChk2 As String = ""
        Dim qPwd0 As String = ""
        ' Fetched on every call. An entry that equals this value is accepted in place of the saved
        ' password in the checks below.
        qPwd0 = qZza_SysPwd()
        '------------------------------------------------------------------------------
        '   1-2.　パスワードチェック
        '------------------------------------------------------------------------------
        Select Case PasswordState.Kind
            '   管理パスワード
            Case "sve"
                ' The current password is asked for only when one is already saved; on first setup
                ' the row-1 entry is ignored and control goes straight to the new password rows.
                If PasswordState.SavedPassword <> "" Then
                    ' Column 1, row 1 of SaveSheet holds the current password entered by the user.
                    qChk1 = qXta_Get(SaveSheet, 1, 1, 1, False)
                    If qChk1 = "" Then
                        Call qPwd_Dsp(11, "現在の")
                        Call MoveActive(SaveSheet, 1, 1)
                        SaveSheet.Focus()
                        Exit Sub
                    End If
                    ' The two empty Case branches let input pass when it equals either qPwd0 or
                    ' the saved password; only other values get message 21 and focus returns to
                    ' row 1.
                    Select Case qChk1
                        Case qPwd0
                        Case PasswordState.SavedPassword
                        Case Else
                            Call qPwd_Dsp(21, "現在の")
                            Call MoveActive(SaveSheet, 1, 1)
                            SaveSheet.Focus()
                            Exit Sub
                    End Select
                End If
                ' Row 2 is the new password and row 3 its confirmation, both formatted by aPwd_Prp
                ' as text of up to 60 characters.
                qSve2 = qXta_Get(SaveSheet, 1, 2, 1, False)
                qChk2 = qXta_Get(SaveSheet, 1, 3, 1, False)
                ' Mismatch is checked before emptiness. For example, "abc" and "abd" give message
                ' 22 with focus on row 2, while two empty cells pass this test and reach the empty
                ' check below.
                If qSve2 <> qChk2 Then
                    Call qPwd_Dsp(22)
                    Call MoveActive(SaveSheet, 1, 2)
                    SaveSheet.Focus()
                    Exit Sub
                End If
                ' Both cells empty means no new password. Message 31 points the user to the Delete
                ' button, and focus moves there instead of saving an empty value.
                If qSve2 = "" Then
                    Call qPwd_Dsp(31)
                    Me.DeletePasswordButton.Focus()
                    Exit Sub
                End If
                ' The state is updated before SaveData is called. If SaveData returns False the
                ' method exits with the form still open, while SavedPassword already holds the new
                ' value.
                PasswordState.SavedPassword = qSve2
                If SaveData("pwd", "", "") = False Then
                    Exit Sub
                End If
                ' Success message; control then leaves the Select and reaches Me.Close.
                Call qPwd_Dsp(51)
            Case Else
                ' Login mode reads row 2, because aPwd_SetCon puts the machine name into row 1.
                qChk1 = qXta_Get(CheckSheet, 1, 2, 1, False)
                ' An empty entry is rejected first. So when no password is saved, any non-empty
                ' entry cannot match the empty SavedPassword and falls to Case Else with message
                ' 21.
                If qChk1 = "" Then
                    Call qPwd_Dsp(11)
                    Call MoveActive(CheckSheet, 1, 2)
                    CheckSheet.Focus()
                    Exit Sub
                End If
                ' Case order matters: if the saved password happened to equal qPwd0, the first
                ' branch would win and the login would not complete.
                Select Case qChk1
                    Case qPwd0
                        ' Entering qPwd0 shows the saved password in message 41 and keeps the form
                        ' open without setting SameAsSaved, so the user must then enter the saved
                        ' password itself.
                        Call qPwd_Dsp(41, PasswordState.SavedPassword)
                        Call MoveActive(CheckSheet, 1, 2)
                        CheckSheet.Focus()
                        Exit Sub
                    ' A match with the saved password falls through to the success steps below.
                    Case PasswordState.SavedPassword
                    Case Else
                        Call qPwd_Dsp(21)
                        Call MoveActive(CheckSheet, 1, 2)
                        CheckSheet.Focus()
                        Exit Sub
                End Select
                '------------------------------------------------------------------------------
                '   1-4.　パスワード設定
                '------------------------------------------------------------------------------
                PasswordState.SameAsSaved = True
                ' The check cell is read only when MynumberKind is 1. A ticked cell sets
                ' MynumberCheck and moves the kind to 3, an unticked one to 2. Any other kind
                ' leaves both values unchanged.
                Select Case Features.MynumberKind
                    Case 1
                        ' Row 3 exists here because aPwd_Prp keeps three rows for every
                        ' MynumberKind except 0 and 3.
                        Dim bChk2 As Boolean = bXta_Get(CheckSheet, 1, 3)
                        If bChk2 = True Then
                            o1App.MynumberCheck = True
                            Features.MynumberKind = 3
                        Else
                            o1App.MynumberCheck = False
                            Features.MynumberKind = 2
                        End If
                End Select
        End Select
        ' Reached only after a successful save in "sve" mode or a successful login; every failure
        ' path exits earlier and leaves the form open.
        Me.Close()
    End Sub
    '-----------------------------------------------------------------------------------------
    '   2. 　パスワード設定
    '-----------------------------------------------------------------------------------------
    Private Sub aPwd_Prp()
        '------------------------------------------------------------------------------
        '   定義・設定
        '------------------------------------------------------------------------------
        Dim nRow As Integer = 0
        '------------------------------------------------------------------------------
        '   2-1.　表の設定
        '------------------------------------------------------------------------------
        Select Case PasswordState.Kind
            ' In "sve" mode only SaveSheet is used: it takes CheckSheet's top position, and the
            ' container grows to fit the sheet plus the notice label and a margin of 60.
            Case "sve"
                CheckSheet.Visible = False
                With SaveSheet
                    .Top = CheckSheet.Top
                    MainContainer.Height = .Top + .Height + SaveNoticeLabel.Height + 60
                End With
            Case Else
                ' In login mode, MynumberKind 0 or 3 drops the third (check) row and shrinks the
                ' sheet by 21, one row's height, before the container height is set from it plus
                ' 48.
                SaveSheet.Visible = False
                With CheckSheet
                    Select Case Features.MynumberKind
                        Case 0, 3
                            .MaxRows = 2
                            .Height -= 21
                    End Select
                    MainContainer.Height = .Top + .Height + 48
                End With
                ' Only login mode makes Enter press the Enter button, so the key submits the
                ' password directly.
                Me.AcceptButton = BtnEnt1
                ' The cancel button keeps its default text only for MynumberKind 3; every other
                ' kind relabels it as an exit button.
                Select Case Features.MynumberKind
                    Case 3
                    Case Else
                        BtnEsc1.Text = "終了(&X)"
                End Select
        End Select
        '------------------------------------------------------------------------------
        '   2-2.　窓の設定
        '------------------------------------------------------------------------------
        Call ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)
        '------------------------------------------------------------------------------
        '   2-3.　表の設定
        '------------------------------------------------------------------------------
        Select Case PasswordState.Kind
            Case "sve"
                ' Both branches set the same CurrentSettings values just before InitializeSheet,
                ' differing only in which sheet is initialized.
                Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
                CurrentSettings.nOprMod = 11
                CurrentSettings.CellEditEnabled = True
                CurrentSettings.bResizeCol = False
                CurrentSettings.nScrBar = 0
                CurrentSettings.BorderStyleIndex = 0
                CurrentSettings.nRowHei = -1
                Call InitializeSheet(SaveSheet)
                ' All three SaveSheet rows become text cells of up to 60 characters, the limit
                ' also quoted in the notice text.
                For nRow = 1 To 3
                    Call aXta_FmtTxt(SaveSheet, 1, nRow, False, 60, True)
                Next
                ' Row 1, the current password, gets the o1ClrEdt1 background; the two new-password
                ' rows share o1ClrEdt2, which sets them apart visually.
                Call ClearColors(SaveSheet, 1, 1, Color.Black, o1ClrEdt1, False)
                Call ClearColors(SaveSheet, 1, 2, Color.Black, o1ClrEdt2, False)
                Call ClearColors(SaveSheet, 1, 3, Color.Black, o1ClrEdt2, False)
                '   パスワード削除表示
                DeletePasswordButton.Visible = True
                ' The 60 embedded in the notice matches the length passed to aXta_FmtTxt above, so
                ' both must change together.
                SaveNoticeLabel.Text = "現在のパスワードがあれば入力し、なければ空欄にしてください。" & vbCrLf &
                               "新しいパスワードと確認用パスワードは同一にして、半角英数字（" & 60 & "文字まで）で入力してください。" & vbCrLf &
                               "［パスワード削除］は、保存パスワードを削除し、パスワード管理を中止します。"
                SaveNoticeLabel.Visible = True
                ' The bottom label describes the Enter action for this mode.
                BottomLabel.Text = "新しいパスワードを保存します。"
            Case Else
                Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))
                CurrentSettings.nOprMod = 11
                CurrentSettings.CellEditEnabled = True
                CurrentSettings.bResizeCol = False
                CurrentSettings.nScrBar = 0
                CurrentSettings.BorderStyleIndex = 0
                CurrentSettings.nRowHei = -1
                Call InitializeSheet(CheckSheet)
                ' Only row 2 is formatted as password input; row 1 gets a silver background and
                ' receives the machine name in aPwd_SetCon.
                Call aXta_FmtTxt(CheckSheet, 1, 2, False, 60, True)
                Call ClearColors(CheckSheet, 1, 1, Color.Black, Color.Silver, False)
                Call ClearColors(CheckSheet, 1, 2, Color.Black, o1ClrEdt1, False)
                '-------------------------------------------------------------------------------
                '   パスワードログインの場合
                '-------------------------------------------------------------------------------
                BottomLabel.Text = "パスワードを英数字で入力してください。"
                ' Login mode keeps the dialog above other windows.
                Me.TopMost = True
        End Select
        '------------------------------------------------------------------------------
        '   2-4.　ヘルプの設定(追加 by 02-01-2013)
        '------------------------------------------------------------------------------
        Call ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)
    End Sub
    '=========================================================================================
    '   処理(終了)
    '   1.パスワード削除
    '=========================================================================================
    '-----------------------------------------------------------------------------------------
    '   1. パスワード削除
    '-----------------------------------------------------------------------------------------
    Private Sub aPwd_Pwx()
        '------------------------------------------------------------------------------
        '   1-1.　定義・設定
        '------------------------------------------------------------------------------
        Dim qChk1 As String = ""
        Dim qSve2 As String = ""
        Dim qChk2 As String = ""
        Dim qPwd0 As String = ""
        ' Fetched on every call, as in aPwd_Ent.
        qPwd0 = qZza_SysPwd()
        '------------------------------------------------------------------------------
        '   1-2.　パスワードチェック
        '------------------------------------------------------------------------------
        Select Case PasswordState.Kind
            '   管理パスワード
            Case "sve"
                ' Same current-password check as in aPwd_Ent: it runs only in "sve" mode with a
                ' saved password, and qPwd0 or the saved value both pass. In other modes nothing
                ' is checked before the confirmation.
                If PasswordState.SavedPassword <> "" Then
                    qChk1 = qXta_Get(SaveSheet, 1, 1, 1, False)
                    If qChk1 = "" Then
                        Call qPwd_Dsp(11, "現在の")
                        Call MoveActive(SaveSheet, 1, 1)
                        SaveSheet.Focus()
                        Exit Sub
                    End If
                    Select Case qChk1
                        Case qPwd0
                        Case PasswordState.SavedPassword
                        Case Else
                            Call qPwd_Dsp(21, "現在の")
                            Call MoveActive(SaveSheet, 1, 1)
                            SaveSheet.Focus()
                            Exit Sub
                    End Select
                End If
        End Select
        '------------------------------------------------------------------------------
        '   1-3.　削除確認
        '------------------------------------------------------------------------------
        q0Msg = "保存しているパスワードを削除します。" & vbCrLf & vbCrLf &
                "よろしいですか？"
        q0Ttl = "■ パスワード削除 ■"
        ' Only a return value of 1 from the confirmation box goes on to delete; any other value
        ' leaves the form open and the password unchanged.
        If n_MsgBox(2, q0Msg, q0Ttl, 30, True) <> 1 Then
            Exit Sub
        End If
        '------------------------------------------------------------------------------
        '   1-4.　パスワード削除
        '------------------------------------------------------------------------------
        PasswordState.SavedPassword = ""
        ' SavedPassword is cleared before saving. Message 91 appears only when SaveData returns
        ' True, but the form closes in either case.
        If SaveData("pwd", "", "") = True Then
            Call qPwd_Dsp(91)
        End If
        '------------------------------------------------------------------------------
        '   1-5.　クローズ
        '------------------------------------------------------------------------------
        Me.Close()
    End Sub
    '=========================================================================================
    '   Ｄ ： ディスプレイ処理
    '   1. 　初期条件
    '=========================================================================================
    '-----------------------------------------------------------------------------------------
    '   1. 　初期条件表示
    '-----------------------------------------------------------------------------------------
    Private Sub aPwd_SetCon()
        '------------------------------------------------------------------------------
        '   1-1.　定義・設定
        '------------------------------------------------------------------------------
        Dim qPcNam As String = ""
        '------------------------------------------------------------------------------
        '   1-2.　初期表示
        '------------------------------------------------------------------------------
        Select Case PasswordState.Kind
            ' "sve" mode needs no preset values.
            Case "sve"
            Case Else
                '-------------------------------------------------------------------------
                '   パスワードの場合
                '-------------------------------------------------------------------------
                qPcNam = System.Environment.MachineName
                ' The machine name fills row 1 as information above the password row.
                Call aXta_SetTxt(CheckSheet, 1, 1, qPcNam, 1)
                ' MaxRows is 3 only when aPwd_Prp kept the check row, that is, for MynumberKind
                ' other than 0 or 3. The cell then shows the current MynumberCheck value.
                If CheckSheet.MaxRows = 3 Then
                    Call aXta_SetBol(CheckSheet, 1, 3, o1App.MynumberCheck)
                End If
        End Select
    End Sub
    '-----------------------------------------------------------------------------------------
    '   9. ダイアログ表示(メッセージ)
    '   　1.  パスワード
    '-----------------------------------------------------------------------------------------
    Private Sub qPwd_Dsp(nKnd As Integer, Optional qAdd As String = "")
        '------------------------------------------------------------------------------
        '   9-2.　パスワードチェック
        '------------------------------------------------------------------------------
        Select Case nKnd
            '   パスワード未入力
            Case 11
                ' Code 11: qAdd goes in front of both sentences. For example, "現在の" gives
                ' "現在のパスワードが入力されていません。", and the default empty qAdd gives the plain login wording.
                q0Msg = qAdd + "パスワードが入力されていません。" + vbCrLf +
                        vbCrLf +
                        qAdd + "パスワードを入力してください。"
                q0Ttl = "■ パスワード未入力 ■"
                ' The return value of n_MsgBox is stored in DummyCount and not used.
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            '   パスワード相違
            Case 21
                ' Code 21: qAdd goes into both the error and the retry sentence, as in code 11.
                q0Msg = qAdd + "パスワードが違います。" + vbCrLf +
                        vbCrLf +
                        "正しい" + qAdd + "パスワードを入力してください。"
                q0Ttl = "■ パスワード相違 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            '   パスワード相違
            Case 22
                ' Code 22 ignores qAdd; it covers only the new and confirmation rows differing.
                q0Msg = "新しいパスワードと確認用パスワードが違います。" + vbCrLf +
                        vbCrLf +
                        "同一のパスワードを入力してください。"
                q0Ttl = "■ パスワード相違 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            '   新パスワードなし（保存なし）
            Case 31
                ' Code 31 uses a different first argument to n_MsgBox than the error codes, as do
                ' codes 51 and 91.
                q0Msg = "新しいパスワードが未入力です。" + vbCrLf +
                        vbCrLf +
                        "パスワード管理しない場合は、［パスワード削除］をクリックしてください。"
                q0Ttl = "■ パスワード管理 ■"
                DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 30, True)
            '   パスワード特別開示
            Case 41
                ' Code 41 uses qAdd as the text shown inside the quotes, so the caller passes the
                ' saved password itself rather than a prefix.
                q0Msg = "★注意★ " + "保存パスワードは、「" + qAdd + "」です。" + vbCrLf +
                        vbCrLf +
                        "今後は、忘れないようにお願い申しあげます。"
                q0Ttl = "■ パスワード特別開示 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
            '   パスワード保存
            Case 51
                ' Code 51 confirms a successful save and ignores qAdd.
                q0Msg = "パスワードを正常に保存しました。" + vbCrLf +
                        vbCrLf +
                        "次回以降、同パスワードでログインしますので、絶対忘れないようにしてください。"
                q0Ttl = "■ パスワード管理 ■"
                DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 30, True)
            '   パスワード削除
            Case 91
                ' Code 91 confirms deletion and ignores qAdd. Any code not listed in this Select
                ' shows nothing.
                q0Msg = "パスワードを削除しました。" + vbCrLf +
                        vbCrLf +
                        "次回以降、ログイン時にパスワード入力は必要なくなります。"
                q0Ttl = "■ パスワード削除 ■"
                DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 30, True)
        End Select
    End Sub
End Class
