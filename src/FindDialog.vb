''' <summary>
''' Presents a one-sheet dialog for entering a search term, with the earlier terms supplied as a
''' list to cell 1,1 and a Boolean fuzzy flag in cell 1,2, and records the user's choice in shared
''' state. Load keeps DataSheet hidden while aFnd_Prp sets the form style and the sheet settings.
''' Shown then fills the sheet through aFnd_SetCon and only afterwards makes it visible and focused.
''' Starting a search, by the button or by the Enter flag that aXta_KeyDwn returns, runs aFnd_Fnd,
''' which pushes the term onto FindState's Term1 to Term8 history, sets FindState.Entered, saves
''' LocalSettings.FindFuzzy and closes the form.
''' </summary>
Public Class FindDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Title passed to ApplyFormStyle in aFnd_Prp.
    ''' </summary>
    Private Const z2FrmTtl As String = "検索"


    Private Sub FindDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The sheet is hidden here and made visible only in Shown, after aFnd_SetCon has filled
        ' it.
        DataSheet.Visible = False                                           'エルシートを表示しない
        a_FrmHid(Me)                                                        'Form非表示
        aFnd_Prp()                                                          'Form属性設定

    End Sub

    Private Sub FindDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Filling runs in Shown rather than Load, after aFnd_Prp has already called
        ' InitializeSheet, so the history and the fuzzy flag are in place before the sheet is
        ' shown and takes focus.
        aFnd_SetCon()                                                           'エルシートの内容を設定する
        With DataSheet
            .Visible = True
            .Focus()
        End With
        aZzc_Msg(False, "しばらくお待ちください…")
        a_FrmCtr(Me, False)                                                     'Form表示

    End Sub

    '**********************************************************************
    '   コマンドボタン
    '**********************************************************************
    '   取消ボタン
    '----------------------------------------------------------------------
    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click

        ' Closes without changing FindState or LocalSettings, so the history and the fuzzy flag
        ' keep their previous values.
        Me.Close()

    End Sub

    '**********************************************************************
    '   検索開始ボタン
    '----------------------------------------------------------------------
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click

        aFnd_Fnd()                                                              '検索

    End Sub

    '**********************************************************************
    '   ヘルプボタン
    '----------------------------------------------------------------------
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click

        ' "fnd1" is the help topic key used for this dialog.
        ShowHelpTopic(Me, "fnd1")

    End Sub

    '**********************************************************************
    '   エルシート操作
    '======================================================================
    '   セル更新イベント
    '----------------------------------------------------------------------
    Private Sub DataSheet_CellNotify(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelleSheet.CellNotifyEventArgs) Handles DataSheet.CellNotify

        Dim bBln1 As Boolean = False                                            '真偽型変数   (Char=press時 ｶﾝﾏ,ﾋﾟﾘｵﾄﾞ等 NG処理)
        Dim bBln2 As Boolean = False                                            '真偽型変数   (Char=press時 ｶﾝﾏ,ﾋﾟﾘｵﾄﾞ等 NG処理)
        Dim bBln3 As Boolean = False                                            '真偽型変数   (Char=press時 ｶﾝﾏ,ﾋﾟﾘｵﾄﾞ等 NG処理)

        OnCellNotify(DataSheet, e, 1, bBln1, bBln2, bBln3)                      'セル更新イベント

    End Sub

    '----------------------------------------------------------------------
    '   列幅変更イベント
    '----------------------------------------------------------------------
    Private Sub DataSheet_ColumnWidthChanged(ByVal sender As Object, _
                                             ByVal e As GrapeCity.Win.ElTabelleSheet.ResizedEventArgs) _
                                             Handles DataSheet.ColumnWidthChanged

        aXta_ColWid(DataSheet)                                                  '列幅変更イベント

    End Sub

    '----------------------------------------------------------------------
    '   フォーカスを取得したイベント
    '----------------------------------------------------------------------
    Private Sub DataSheet_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                   Handles DataSheet.GotFocus

        SheetHelper.OnGotFocus(DataSheet)                                       'フォーカスを取得したイベント

    End Sub

    '----------------------------------------------------------------------
    '   キーボード（キーが押された）
    '----------------------------------------------------------------------
    Private Sub DataSheet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyDown

        '真偽型変数   (通常は偽（False）)
        Dim bBln1 As Boolean = False                                            'Ent後処理(真=実行)
        Dim bBln2 As Boolean = False                                            'Esc後処理(真=実行)

        '動作指定     (No=0-99,Type=0:定数/1:ｾﾙ名/2～99:関数)
        aXta_KeyDwn(DataSheet, e, 11, bBln1, bBln2)                             'キーボード（キーが押された）

        ' Both flags start False and are tested only after aXta_KeyDwn returns. PerformClick
        ' raises the button's Click, so the Enter path reuses BtnEnt1_Click and the search logic
        ' in aFnd_Fnd, and the Escape path closes through BtnEsc1_Click.
        If bBln1 = True Then BtnEnt1.PerformClick()                             'Ent後処理(真ならば)
        If bBln2 = True Then BtnEsc1.PerformClick()                             'Esc後処理(真ならば)

    End Sub

    '----------------------------------------------------------------------
    '   キーボード（キーが押された）
    '----------------------------------------------------------------------
    Private Sub DataSheet_KeyPress(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataSheet.KeyPress

        Dim bBln1 As Boolean = False                                            '真偽型変数   (Char=Press時 ｶﾝﾏ,ﾋﾟﾘｵﾄﾞ等 NG処理)

        aXta_KeyPrs(e, bBln1)                                                   'キーボード（キーが押された）

    End Sub

    '----------------------------------------------------------------------
    '   キーボード（キーが離された）
    '----------------------------------------------------------------------
    Private Sub DataSheet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataSheet.KeyUp

        aXta_KeyUpp(DataSheet, e)                                               'キーボード（キーが離された）

    End Sub

    '----------------------------------------------------------------------
    '   フォーカスを失ったイベント
    '----------------------------------------------------------------------
    Private Sub DataSheet_LeaveCell(ByVal sender As Object, _
                                    ByVal e As GrapeCity.Win.ElTabelleSheet.LeaveCellEventArgs) _
                                    Handles DataSheet.LeaveCell

        aXta_LeaveCel(DataSheet)                                                'フォーカスを失ったイベント

    End Sub

    ''' <summary>
    ''' Runs from BtnEnt1_Click, which also fires when DataSheet_KeyDown calls PerformClick on
    ''' BtnEnt1.
    ''' </summary>
    Private Sub aFnd_Fnd()

        '文字列型変数
        Dim qStr1 As String

        ' Reads the term typed or picked in cell 1,1. An empty string takes the warning branch
        ' below.
        qStr1 = qXta_Get(DataSheet, 1, 1, 1, False)                             'セル内容取得

        If qStr1 = "" Then

            '検索する文字が入力されない場合
            q0Msg = "検索する文字が入力されていません。"
            q0Ttl = "■ 検索 ■"
            DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 10, True)                    'メッセージボックス表示
            ' On an empty term, the form stays open and focus returns to the sheet, so the user
            ' can enter a term and try again.
            DataSheet.Focus()

        Else

            '検索する文字が入力された場合
            FindState.Entered = True                                               '検索ファイル操作="登録"、"検索"

            '検索文字Bﾌｧｲﾙ検索文字をひとつずらす
            If qStr1 <> FindState.Term1 Then
                ' The history shifts down one place only when the new term differs from Term1, and
                ' Term8 is dropped. Repeating the latest term leaves the list unchanged. A match
                ' further down is not removed: with history abc, def, entering def gives def, abc,
                ' def.
                FindState.Term8 = FindState.Term7
                FindState.Term7 = FindState.Term6
                FindState.Term6 = FindState.Term5
                FindState.Term5 = FindState.Term4
                FindState.Term4 = FindState.Term3
                FindState.Term3 = FindState.Term2
                FindState.Term2 = FindState.Term1
                FindState.Term1 = qStr1
            End If

            ' The fuzzy flag is saved only on a successful search, so cancelling keeps the
            ' previous setting.
            LocalSettings.FindFuzzy = bXta_Get(DataSheet, 1, 2)

            ' Closes only after FindState and LocalSettings have been updated.
            Close()                                                             'フォームを閉じる

        End If

    End Sub

    '**********************************************************************
    '   フォーム属性設定
    '======================================================================
    Private Sub aFnd_Prp()

        '   フォームのスタイル設定
        '----------------------------------------------------------------------
        ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '   エルシート属性設定
        '----------------------------------------------------------------------
        aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3))                   'エルシートのセル色設定
        ' These CurrentSettings values are assigned before InitializeSheet(DataSheet) is called
        ' below.
        With CurrentSettings
            ' 11 is the same value that DataSheet_KeyDown passes to aXta_KeyDwn.
            .nOprMod = 11                                                       '動作モード(1ｾﾙ輸入)
            .CellEditEnabled = True                                                     'エルシートのセル編集(True=可能,False=不可能)
            .bResizeCol = False                                                 '列幅変更
            .nScrBar = 0                                                        'スクロールバー表示(0=非表示,1=表示横,2=表示縦,3=表示縦横)
            .BorderStyleIndex = 0                                                        '枠の設定(0=文字列までを枠で囲う,1=列全体を枠で囲う)
        End With
        InitializeSheet(DataSheet)                                              'エルシート初期設定

        With DataSheet
            .CellPosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)
            ' The cursor starts at position 0,0. The IME mode follows the saved FindImeChecked
            ' setting: On when it is set, Off otherwise.
            If LocalSettings.FindImeChecked Then
                .CellImeMode = Windows.Forms.ImeMode.On
            Else
                .CellImeMode = Windows.Forms.ImeMode.Off
            End If
        End With

        '   ラベル属性設定
        '----------------------------------------------------------------------
        StatusLabel.Text = "検索する文字を入力し、検索開始してください。"

        '   コマンドボタン属性設定
        '----------------------------------------------------------------------
        ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

    End Sub

    '**********************************************************************
    '   エルシートの内容を設定する
    '======================================================================
    Private Sub aFnd_SetCon()

        Dim jJ1 As Integer                                                      'ループカウント用
        Dim jJ2 As Integer                                                      'ループカウント用
        Dim qStr1 As String                                                     '文字列型変数
        Dim qStr2() As String                                                   '文字列型配列変数
        Const j1Max As Integer = 8                                              '前検索文字数


        jJ2 = 0                                                                 '初期設定
        jJ1 = 0                                                                 '初期設定
        qStr1 = ""                                                              '初期設定

        ' Sized 0 to 9 so the terms can sit at indices 1 to 8. Index 0 is not filled here.
        ReDim qStr2(j1Max + 1)

        For jJ1 = 1 To j1Max

            ' Maps loop index 1 to 8 onto Term1 to Term8, so qStr1 is reassigned on every pass.
            Select Case jJ1                                                     '以前の検索文字、全部で手当てが必要

                Case 1
                    qStr1 = FindState.Term1
                Case 2
                    qStr1 = FindState.Term2
                Case 3
                    qStr1 = FindState.Term3
                Case 4
                    qStr1 = FindState.Term4
                Case 5
                    qStr1 = FindState.Term5
                Case 6
                    qStr1 = FindState.Term6
                Case 7
                    qStr1 = FindState.Term7
                Case 8
                    qStr1 = FindState.Term8

            End Select

            ' Each non-empty term is stored at its own index while jJ2 counts them. aFnd_Fnd only
            ' pushes non-empty terms in at Term1, so the filled terms run from Term1 without gaps.
            ' For example, three distinct searches give jJ2 = 3 with entries 1 to 3.
            If qStr1 <> "" Then
                jJ2 = jJ2 + 1
                qStr2(jJ1) = qStr1
            End If

        Next jJ1

        ' With no history at all, the count is forced to 1 and entry 1 is set to an empty string,
        ' so the list still carries one entry.
        If jJ2 < 1 Then
            jJ2 = 1
            qStr2(jJ2) = ""
        End If

        ' Trims the array to the count plus one. Three terms leave indices 0 to 4, and the blank
        ' case leaves 0 to 2.
        ReDim Preserve qStr2(jJ2 + 1)

        ' Passes the list and j1Max to aXta_SetCboA for cell 1,1. The saved fuzzy flag then goes
        ' into cell 1,2, so the dialog opens with the last choice.
        aXta_SetCboA(DataSheet, 1, 1, 1, 1, qStr2, j1Max, True)                 '（セル内容設定/選択リスト）
        aXta_SetBol(DataSheet, 1, 2, LocalSettings.FindFuzzy)                   '（セル内容設定/真偽型）

    End Sub

End Class
