''' <summary>
''' 初期メニュ － コンバージョン（fst2）。旧バージョン（3.0／4.0）のデータフォルダを指定して、
''' LegacyConverter.RunConversion で『顧客番 5.0』のデータに変換する。進捗は BottomLabel に表示する。
''' </summary>
Public Class FirstRunStepTwoDialog

#Region "定数定義"
    '==========================================================================================
    '   定数定義
    '==========================================================================================
    Private Const z2FrmTtl As String = "コンバージョン"          'フォームタイトル
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' Load hides the form and applies style, tooltip and title before it appears. Shown then
    ''' centres it and focuses the folder box so a path can be typed at once.
    ''' </summary>
    Private Sub fst2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AppUtilities.a_FrmHid(Me)          'フォーム非表示（メモリー上に体裁を整える）
        aCnv_Prp()                         'プロパティ設定
    End Sub

    Private Sub fst2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        AppUtilities.a_FrmCtr(Me, False)   'フォーム中央配置
        Cursor = Cursors.Default
        FolderTextBox.Focus()
    End Sub
#End Region

#Region "画面コントロールイベント"
    ''' <summary>
    ''' The dialog closes only when bCnv_Ent returns True, meaning the conversion ran. If the file
    ''' is missing or the confirmation is declined, it stays open for another try.
    ''' </summary>
    Private Sub BtnEnt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnt1.Click
        ' 【決定】click → コンバージョン実行
        If bCnv_Ent() Then Close()
    End Sub

    Private Sub BtnEsc1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEsc1.Click
        ' 【取消】click
        Close()
    End Sub

    Private Sub BtnHlp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        ' 【ヘルプ】click
        SheetHelpers.ShowHelpTopic(Me, "fst2")
    End Sub

    Private Sub BtnRef1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnRef1.Click
        ' 【参照】click → フォルダ選択
        Dim qFol As String = ""
        ' The prompt names the file for the currently selected version, and the current text is
        ' passed as the starting folder. An empty result leaves the text box unchanged.
        qFol = AppUtilities.q_FolRef("旧バージョンのデータ（" & qCnv_Fil() & "）があるフォルダを指定してください。", FolderTextBox.Text.Trim, False)
        If qFol <> "" Then FolderTextBox.Text = qFol
    End Sub
#End Region

#Region "コンバージョンの処理"
    '******************************************************************************************
    '''<summary>
    '''    プロパティの設定</summary>
    '******************************************************************************************
    Private Sub aCnv_Prp()
        'フォームスタイル設定
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        Call AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        BottomLabel.Text = z2FrmTtl
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    旧バージョンの共通ファイル名</summary>
    '******************************************************************************************
    Private Function qCnv_Fil() As String
        ' The file chosen here is used both for the existence check and in messages. Only the
        ' version-3 radio button gives kob30x00.mdb; any other state gives kob40x00.mdb.
        If Version3RadioButton.Checked Then Return "kob30x00.mdb"
        Return "kob40x00.mdb"
    End Function

    '******************************************************************************************
    '''<summary>
    '''    コンバージョン実行</summary>
    '''<returns>True:実行した, False:未実行</returns>
    '******************************************************************************************
    Private Function bCnv_Ent() As Boolean
        ' bExi stays False unless b_Dir1 sets it, so an empty folder box goes straight to the
        ' not-found message. nVer defaults to 4 to match qCnv_Fil's default.
        Dim bExi As Boolean = False
        Dim nVer As Integer = 4
        Dim qFol As String = ""

        bCnv_Ent = False

        If Version3RadioButton.Checked Then nVer = 3
        qFol = FolderTextBox.Text.Trim

        '旧バージョンのファイルの確認
        If qFol <> "" Then
            ' The path is the folder passed through q_AddYen, followed by the version's file name.
            ' For example, with version 3 checked it looks for kob30x00.mdb. Only bExi decides the
            ' outcome; the return value is discarded into DummyFlag.
            AppUtilities.DummyFlag = AppUtilities.b_Dir1(AppUtilities.q_AddYen(qFol) & qCnv_Fil(), bExi, 0, "")
        End If
        If bExi = False Then
            AppUtilities.q0Msg = "指定したフォルダに、旧バージョンのデータ（" & qCnv_Fil() & "）がありません。" & vbCrLf & vbCrLf _
                        & "旧バージョンのデータがあるフォルダを指定してください。"
            AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
            ' After the message, focus goes back to the folder box, and Exit Function leaves the
            ' result False.
            AppUtilities.DummyCount = AppUtilities.n_MsgBox(3, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True)
            FolderTextBox.Focus()
            Exit Function
        End If

        ' The confirmation names the folder and the version. For example, nVer 3 produces 『顧客番
        ' 3.0』.
        AppUtilities.q0Msg = "「" & qFol & "」" & vbCrLf _
                    & "の『顧客番 " & nVer.ToString & ".0』のデータを、コンバージョンします。" & vbCrLf & vbCrLf _
                    & "（見出し・クラス・グループ・マスタは置き換わり、顧客データは追加されます）" & vbCrLf & vbCrLf _
                    & "よろしいですか？"
        AppUtilities.q0Ttl = "■ " & z2FrmTtl & " ■"
        ' Only a return of 1 continues. Any other answer exits with False, and nothing has been
        ' changed.
        If AppUtilities.n_MsgBox(2, AppUtilities.q0Msg, AppUtilities.q0Ttl, 30, True) <> 1 Then Exit Function

        ' Both panels are disabled so the folder and version cannot be edited during the
        ' conversion.
        PnlTop1.Enabled = False
        ConvertPanel.Enabled = False
        Cursor = Cursors.WaitCursor

        '実行（進捗はBottomLabelに表示、完了メッセージはRunConversionが表示）
        LegacyConverter.RunConversion(BottomLabel, nVer, qFol)

        ' When RunConversion returns, the controls and cursor are restored. True is then returned
        ' so the click handler closes the form.
        Cursor = Cursors.Default
        PnlTop1.Enabled = True
        ConvertPanel.Enabled = True

        bCnv_Ent = True
    End Function
#End Region

End Class
