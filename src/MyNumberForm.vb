' Edits a list of numbers for one record, held as a single text block. On Shown, the text in
' DialogLauncher.EntryWindow.TxtMyn1 is pasted into the EditSheet grid; on FormClosing, the grid
' is copied back into that text box, so every way of closing saves the grid. A second sheet,
' XtaRow1, carries the row buttons: its CellNotify handler sends clicks to aMyn_Btn, which asks
' bMynRow_Cnf to confirm and then changes the active EditSheet row. BtnHid1 toggles masking by
' rebuilding each row's text editor.
Option Explicit On

Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports GrapeCity.Win.Containers
Imports GrapeCity.Win.Buttons

''' <summary>
''' Dialog that edits several numbers for one record. The grid is filled from
''' DialogLauncher.EntryWindow.TxtMyn1 when the form is shown and written back to it when the form
''' closes. Row 1 holds the base number and is shut out of all row buttons.
''' </summary>
Public Class MyNumberForm

#Region "☆ クラス変数エリア ☆　MyNumberForm" '=========================================

    'フォーム タイトル
    Const z2FrmTtl As String = "マイナンバー管理"

    '変数
    Dim b2Hid As Boolean = False        'マイナンバー隠蔽フラグ   (True:隠蔽する  False:隠蔽せず)
    ''' <summary>
    ''' Row buffer shared by cut, copy and paste. It is empty until the first cut or copy and lasts
    ''' as long as the form, so one cut or copy can be pasted many times.
    ''' </summary>
    Dim q2ClpRow As String = ""         '行切取・行コピー・行貼付の時のバッファ

#End Region

#Region "★ フォームイベント関連プロシージャ ★" '=========================================

    '****************************************************************************
    'クローズ
    '****************************************************************************
    Private Sub MyNumberForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' FormClosing runs both for the title-bar close and for BtnClo1's Me.Close, so grid edits
        ' reach TxtMyn1 either way. Nothing here cancels the close.
        Call aMyn_SetDat()          '見て埋めデータ セット（マイナンバー）
    End Sub '△ MyNumberForm_FormClosing

    '****************************************************************************
    'ロード
    '****************************************************************************
    Private Sub MyNumberForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'Shownで変な所にいってるように見えるので留め
        Me.EditSheet.Visible = False

        '非表示
        a_FrmHid(Me)

        'プロパティセット
        Call aMyn_Prp()

    End Sub '△ MyNumberForm_Load

    '****************************************************************************
    'シェイプ後処理
    '****************************************************************************
    Private Sub MyNumberForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        '見て埋めデータセット
        Call aMyn_SetCon()

        ' The grid was hidden in Load and is shown only after aMyn_SetCon has filled it, so it
        ' never appears empty or half-filled.
        Me.EditSheet.Visible = True
        Me.EditSheet.Focus()

        '画面中央移動
        a_FrmCtr(Me, False)

        'メッセージクリア（「しばらくお待ちください」のクリア）
        Call aZzc_Msg(False, "しばらくお待ちください…")

    End Sub '△ MyNumberForm_Shown

#End Region

#Region "☆ コマンドボタン関連プロシージャ ☆" '=========================================

    '****************************************************************************
    '閉じる
    '****************************************************************************
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click

        '×ボタンのイベントを発生させる
        Me.Close()
    End Sub '△ BtnClo1_Click

    '****************************************************************************
    'マイナンバー隠蔽切替
    '****************************************************************************
    Private Sub BtnHid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHid1.Click

        '隠蔽切替
        Call aMyn_DspHid()
    End Sub '△ BtnHid1_Click

    '****************************************************************************
    'ヘルプ
    '****************************************************************************
    Private Sub HelpButton_Click(sender As Object, e As EventArgs) Handles HelpButton.Click

        'ヘルプ表示
        Call SheetHelpers.ShowHelpTopic(Me, "myn1")
    End Sub '△ HelpButton_Click

#End Region

#Region "☆ ELTabelleSheet関連プロシージャ ☆" '================================

    ''' <summary>
    ''' Row buttons act only through XtaRow1, so the button flag gathered here is ignored. b1Chg is
    ''' the same change flag that aMyn_Btn sets.
    ''' </summary>
    Private Sub EditSheet_CellNotify(sender As Object, e As CellNotifyEventArgs) _
    Handles EditSheet.CellNotify
        Dim b1Btn As Boolean = False
        Dim b1Dmy As Boolean = False

        Call SheetHelper.OnCellNotify(Me.EditSheet, e, 1, b1Chg, b1Btn, b1Dmy)
    End Sub

    Private Sub EditSheet_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) _
    Handles EditSheet.ColumnWidthChanged
        Call aXta_ColWid(Me.EditSheet)
    End Sub
    Private Sub EditSheet_GotFocus(sender As Object, e As EventArgs) _
    Handles EditSheet.GotFocus
        Call SheetHelper.OnGotFocus(Me.EditSheet)
    End Sub
    Private Sub EditSheet_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
    Handles EditSheet.KeyDown
        Dim b1Chg As Boolean = False
        Dim b1EdtEnd As Boolean = False

        ' 11 is the same value aMyn_Prp assigns to CurrentSettings.nOprMod for both sheets.
        Call aXta_KeyDwn(Me.EditSheet, e, 11, b1Chg, b1EdtEnd)
    End Sub
    Private Sub EditSheet_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
    Handles EditSheet.KeyPress
        Dim b1Dmy As Boolean = False

        Call aXta_KeyPrs(e, b1Chg)
    End Sub
    Private Sub EditSheet_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
    Handles EditSheet.KeyUp
        Call aXta_KeyUpp(Me.EditSheet, e)
    End Sub
    Private Sub EditSheet_LeaveCell(sender As Object, e As LeaveCellEventArgs) _
    Handles EditSheet.LeaveCell
        Call aXta_LeaveCel(Me.EditSheet)
    End Sub

    Private Sub XtaRow1_CellNotify(sender As Object, e As CellNotifyEventArgs) _
    Handles XtaRow1.CellNotify
        Dim b1Btn As Boolean = False
        Dim b1Chg As Boolean = False
        Dim b1Dmy As Boolean = False

        Call SheetHelper.OnCellNotify(Me.XtaRow1, e, 1, b1Chg, b1Btn, b1Dmy)

        ' b1Btn is set by the helper only when the notification is a button press; only then is
        ' the row command run.
        If b1Btn = True Then Call aMyn_Btn(e)
    End Sub
    Private Sub XtaRow1_ColumnWidthChanged(sender As Object, e As ResizedEventArgs) _
    Handles XtaRow1.ColumnWidthChanged
        Call aXta_ColWid(Me.XtaRow1)
    End Sub
    Private Sub XtaRow1_GotFocus(sender As Object, e As EventArgs) _
    Handles XtaRow1.GotFocus
        Call SheetHelper.OnGotFocus(Me.XtaRow1)
    End Sub
    Private Sub XtaRow1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
    Handles XtaRow1.KeyDown
        Dim b1Chg As Boolean = False
        Dim b1EdtEnd As Boolean = False

        Call aXta_KeyDwn(Me.XtaRow1, e, 11, b1Chg, b1EdtEnd)
    End Sub
    Private Sub XtaRow1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
    Handles XtaRow1.KeyPress
        Dim b1Dmy As Boolean = False

        Call aXta_KeyPrs(e, b1Dmy)
    End Sub
    Private Sub XtaRow1_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
    Handles XtaRow1.KeyUp
        Call aXta_KeyUpp(Me.XtaRow1, e)
    End Sub
    Private Sub XtaRow1_LeaveCell(sender As Object, e As LeaveCellEventArgs) _
    Handles XtaRow1.LeaveCell
        Call aXta_LeaveCel(Me.XtaRow1)
    End Sub

    '****************************************************************************
    'マイナンバー行ボタン処理
    '
    'Arguments : e As CellNotifyEventArgs
    '
    '****************************************************************************
    Private Sub aMyn_Btn(e As CellNotifyEventArgs)
        Dim nClm As Int32 = 0
        Dim nRow As Int32 = 0
        Dim nRowEdt As Int32 = 0
        Dim qBtn As String = ""

        ' Turns the zero-based click position into the one-based column and row that qXta_Btn
        ' takes. For example, Column 0, Row 0 becomes 1, 1.
        With e.Position
            nClm = .Column + 1
            nRow = .Row + 1
        End With

        With Me.EditSheet
            ' Drawing is paused during the row change. Every exit path below turns it back on
            ' before leaving.
            .Redraw = False

            ' The target row comes from the active cell of EditSheet, not from where the button
            ' was clicked in XtaRow1. For example, a cursor on the third row gives 3.
            nRowEdt = .ActivePosition.Row + 1       '編集されているセルの行位置（１ベース）
            If nRowEdt = 1 Then
                q0Msg = "１行目は、ベースのマイナンバーで 行編集できません。"
                q0Ttl = "■ 行編集 ■"
                DummyCount = n_MsgBox(3, q0Msg, q0Ttl, 30, True)
                .Redraw = True
                Exit Sub
            Else
                ' The clicked button's caption chooses the command. Captions not listed below do
                ' nothing here but still reach the finish message.
                qBtn = qXta_Btn(Me.XtaRow1, nClm, nRow)

                Select Case qBtn
                    ' Copy is left out of this check because it only fills the buffer and changes
                    ' no rows.
                    Case "行挿入", "行切取", "行貼付", "行削除"
                        If bMynRow_Cnf(qBtn, nRowEdt) = False Then
                            .Redraw = True
                            Exit Sub
                        End If
                End Select

                Select Case qBtn
                    Case "行挿入"
                        ' Subtracting 1 turns the row into the sheet's zero-based index. For
                        ' active row 3, index 2 gets a blank row and the old row 3 moves down to
                        ' row 4.
                        Call .InsertRow(nRowEdt - 1)
                        b1Chg = True
                    Case "行切取"
                        ' The row's text is captured before RemoveRow, otherwise the content would
                        ' be gone before it could be buffered.
                        q2ClpRow = GetClipboardText(Me.EditSheet, 1, nRowEdt, Me.EditSheet.MaxColumns, nRowEdt, 1)
                        Call .RemoveRow(nRowEdt - 1)
                        b1Chg = True
                    Case "行コピー"
                        q2ClpRow = GetClipboardText(Me.EditSheet, 1, nRowEdt, Me.EditSheet.MaxColumns, nRowEdt, 1)
                    Case "行貼付"       '行切取か行コピーした後にA貼付（バッファ内容をセットする）
                        ' Paste first inserts a blank row at the active position, then writes the
                        ' buffer into it. The buffer is kept, so pasting again inserts another
                        ' copy.
                        Call .InsertRow(nRowEdt - 1)
                        Call aXta_SetClpFlx(Me.EditSheet, 1, nRowEdt, Me.EditSheet.MaxColumns, nRowEdt, q2ClpRow, 1, False)
                        b1Chg = True
                    Case "行削除"
                        Call .RemoveRow(nRowEdt - 1)
                        b1Chg = True
                End Select

                .Redraw = True
            End If
        End With

        'メッセージ [MsgBox]
        If LocalSettings.DiaFinishChecked Then
            ' The finish message shows the button caption. When the setting is on, it also appears
            ' for copy.
            q0Msg = qBtn & "を実行いたしました。"
            q0Ttl = "■ 行編集 ■"
            DummyCount = n_MsgBox(1, q0Msg, q0Ttl, 10, True)
        End If

    End Sub '△ aMyn_Btn

    '****************************************************************************
    'マイナンバー隠蔽切替
    '****************************************************************************
    Private Sub aMyn_DspHid()

        Dim nRow As Int32 = 0
        Dim oTxt As TextEditor

        '隠蔽切替の判断
        If b2Hid = True Then
            ' The field starts False, so the first click masks the numbers and the next one shows
            ' them again.
            b2Hid = False
        Else
            b2Hid = True
        End If

        '各行セット
        With Me.EditSheet
            For nRow = 1 To .MaxRows
                ' Each row's editor is read, changed and assigned back. All its properties are set
                ' again each time, not only PasswordChar.
                oTxt = .Item(0, nRow - 1).Editor
                With oTxt
                    .ShowContextMenu = True                                  'コンテキストメニューのひょずの可否（コピー／貼付／戻す 切取／）
                    .LengthAsByte = True                                     'バイト数チェック
                    ' The 13 counted in bytes matches the length of 13 that aMyn_Prp gives the
                    ' first text format.
                    .MaxLength = 13                                          'バイト数
                    If b2Hid = True Then
                        .PasswordChar = "*"c                                 '隠蔽する
                    Else
                        .PasswordChar = ControlChars.NullChar                '隠蔽しない
                    End If
                End With
                Me.EditSheet.Item(0, nRow - 1).Editor = oTxt
            Next nRow
        End With

    End Sub '△ aMyn_DspHid

#End Region

    '****************************************************************************
    'プロパティセット
    '****************************************************************************
    Private Sub aMyn_Prp()
        Dim nRow As Int32 = 0

        'フォームスタイルセット
        Call ApplyFormStyle(Me, ContentContainer, True, z2FrmTtl)

        '初期化
        Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3)) 'エリアテキスト系設定
        ' These settings are filled in just before InitializeSheet, which follows each block. The
        ' second block sets them again for XtaRow1.
        CurrentSettings.nOprMod = 11                                  'オペレーションモードの設定
        CurrentSettings.CellEditEnabled = False                                  'ロック（編集OFF）
        CurrentSettings.bResizeCol = False                               '列幅変更の許可（False:許可しない）
        CurrentSettings.nScrBar = 0                                      'シートバーの非表示
        CurrentSettings.BorderStyleIndex = 2                                      '境界線
        ' The row count comes from o1Max.nMynRowS, the same count aMyn_SetCon and aMyn_SetDat use.
        ' This keeps the grid size matched to the text that is read and written.
        CurrentSettings.nRowS = o1Max.nMynRowS                           '行数（読み書きする行数）
        Call InitializeSheet(Me.EditSheet)                               '初期化
        Call aXta_FmtTxt(Me.EditSheet, 1, -1, False, 13, False)    '１列目は固定長テキスト型
        ' Positions 2 to 4 get a free-text format of length 60, while position 1 above gets a
        ' fixed format of length 13.
        For nRow = 2 To 4                                       'セット用行（２～４行目）
            Call aXta_FmtTxt(Me.EditSheet, nRow, -1, True, 60, False)    '２行目以降はフリーテキスト型
        Next nRow

        Call aXta_RowClr(Me.EditSheet, o1ClrEdt1, o1ClrEdt2)      '交互の行の背景色をセット
        ' Applied after the alternating colours so that it overrides them for row 1. This marks
        ' the base row that row buttons refuse.
        Call ClearColors(Me.EditSheet, 1, 1, Color.Black, Color.PaleGreen, False)      '最初の行のみ強調色でセット

        '初期化（行用）
        Call aXta_IniStr(o1XtaClrA(1), o1XtaClrA(2), o1XtaClrA(3)) 'エリアテキスト系設定
        CurrentSettings.nOprMod = 11                                  'オペレーションモードの設定
        CurrentSettings.CellEditEnabled = False                                  'ロック（編集OFF）
        CurrentSettings.bResizeCol = False                               '列幅変更の許可（False:許可しない）
        CurrentSettings.nScrBar = 0                                      'シートバーの非表示
        ' The button sheet uses border style 0, where the grid uses 2.
        CurrentSettings.BorderStyleIndex = 0                                      '境界線
        CurrentSettings.nRowHei = -1                                     '行の幅はデフォルト
        Call InitializeSheet(Me.XtaRow1)                               '初期化

        'ヘルプボタンのバルーンヘルプをセット
        Call ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        'フッダメッセージセット
        BottomLabel.Text = "マイナンバーを複数管理できます。（１行目のみ 行編集できません）"

    End Sub '△ aMyn_Prp

    '****************************************************************************
    '見て埋めデータセット
    '****************************************************************************
    Private Sub aMyn_SetCon()

        ' EventsEnabled is held False while the text is pasted in and is set back to True right
        ' after.
        EventsEnabled = False
        ' Pastes TxtMyn1 over every column of rows 1 through nMynRowS, the same area aMyn_SetDat
        ' reads back when the form closes.
        Call aXta_SetClpFlx(Me.EditSheet, 1, 1, Me.EditSheet.MaxColumns, o1Max.nMynRowS, DialogLauncher.EntryWindow.TxtMyn1.Text, 1, False)
        EventsEnabled = True

    End Sub '△ aMyn_SetCon

    '****************************************************************************
    '見て埋めデータセット（マイナンバー）
    '****************************************************************************
    Private Sub aMyn_SetDat()

        '見て埋め部にセット（マイナンバー）
        DialogLauncher.EntryWindow.TxtMyn1.Text = GetClipboardText(Me.EditSheet, 1, 1, Me.EditSheet.MaxColumns, o1Max.nMynRowS, 1)

    End Sub '△ aMyn_SetDat

    '****************************************************************************
    'マイナンバー行用ボタンメッセージ判断
    '
    'Arguments   : qBtn As String                    行用ボタン名
    'Arguments   : nRowEdt As Int32                  編集行 行位置（１ベース）
    '
    'Return Value: bMynRow_Cnf As Boolean            True: 実行  False:中止
    '
    '****************************************************************************
    Private Function bMynRow_Cnf(qBtn As String, nRowEdt As Int32) As Boolean
        ' Starts as False, so any early Exit Function cancels the command. Only reaching the end
        ' returns True.
        bMynRow_Cnf = False
        Dim nRow As Int32 = 0
        Dim nClm As Int32 = 0
        Dim qMsg As String = ""

        'メッセージの設定
        Select Case qBtn
            Case "行挿入"
                ' nClm holds the last row number and the loop variable walks the columns. They are
                ' passed in the column-then-row order GetClipboardText also uses. Inserting pushes
                ' the last row out, so the user is asked only when that row holds data.
                nClm = Me.EditSheet.MaxRows
                For nRow = 1 To Me.EditSheet.MaxColumns
                    If qXta_Get(Me.EditSheet, nRow, nClm, 1, False) <> "" Then
                        qMsg = "最後の行にデータがあるため、行挿入しますと そのデータが消失します。" &
                               vbCrLf & vbCrLf &
                               "行挿入を実行しますか？"
                        Exit For
                    End If
                Next nRow
            ' Cut and delete always ask for confirmation, with the one-based row number in the
            ' message. Insert and paste ask only when data would be lost.
            Case "行切取"
                qMsg = "現在行（" & nRowEdt.ToString & "行目）を切り取ってよろしいですか？"
            Case "行貼付"
                nClm = Me.EditSheet.MaxRows
                For nRow = 1 To Me.EditSheet.MaxColumns
                    If qXta_Get(Me.EditSheet, nRow, nClm, 1, False) <> "" Then
                        qMsg = "最後の行にデータがあるため、行貼付しますと そのデータが消失します。" &
                               vbCrLf & vbCrLf &
                               "行貼付を実行しますか？"
                        Exit For
                    End If
                Next nRow
            Case "行削除"
                qMsg = "現在行（" & nRowEdt.ToString & "行目）を削除してよろしいですか？"
        End Select

        'メッセージ [MsgBox]
        If qMsg <> "" Then
            q0Ttl = "■ 行編集 ■"
            ' Any result other than 1 cancels the command. When no message was built, the command
            ' goes ahead without asking.
            If n_MsgBox(2, qMsg, q0Ttl, 30, True) <> 1 Then Exit Function
        End If

        '戻りセット
        bMynRow_Cnf = True
    End Function '▲ bMynRow_Cnf

End Class
