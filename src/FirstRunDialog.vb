''' <summary>
''' 初期メニュ（fst1）。『顧客番』起動時に、一覧を開く前の処理を選んで実行する。
''' 手動バックアップ／手動リストア（aZzc_BakResM）、自動リストア（aZzc_BakResA）、
''' 旧バージョンからのコンバージョン（fst2）、どこでも『顧客番』（fst5）。
''' ［閉じる］で戻ると、起動処理が続いて一覧を開く。
''' 起動処理（AppData.Main）が PrepareDatabases の後、一覧を開く前に呼ぶ（DialogLauncher "fst1"）。
''' </summary>
Public Class FirstRunDialog

#Region "定数定義"
    '==========================================================================================
    '   定数定義
    '==========================================================================================
    Private Const z2FrmTtl As String = "初期メニュ"          'フォームタイトル
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' Load only prepares the form while it is hidden: aFst_Prp applies the style and title and
    ''' sets whether the automatic-restore button is visible, all before the form is first shown.
    ''' </summary>
    Private Sub fst1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AppUtilities.a_FrmHid(Me)          'フォーム非表示（メモリー上に体裁を整える）
        aFst_Prp()                         'プロパティ設定
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so centring and focus happen once the form is laid out, and the
    ''' cursor is reset to the default.
    ''' </summary>
    Private Sub fst1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        AppUtilities.a_FrmCtr(Me, False)   'フォーム中央配置
        Cursor = Cursors.Default
        ' Focus starts on Close, so pressing Enter returns to startup instead of starting a backup
        ' or restore.
        BtnClo1.Focus()
    End Sub
#End Region

#Region "画面コントロールイベント"
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        ' 【閉じる】click → 起動処理へ戻る
        Close()
    End Sub

    ''' <summary>
    ''' Each of the five action buttons only passes a kind code to aFst_Exe, which handles
    ''' disabling, dispatch, errors and restoring the controls in one place.
    ''' </summary>
    Private Sub BtnBak1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBak1.Click
        ' 【手動バックアップ】click
        aFst_Exe("bak")
    End Sub

    Private Sub BtnRes1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRes1.Click
        ' 【手動リストア】click
        aFst_Exe("res")
    End Sub

    Private Sub BtnRsa1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRsa1.Click
        ' 【自動リストア】click
        aFst_Exe("rsa")
    End Sub

    Private Sub BtnCnv1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCnv1.Click
        ' 【コンバージョン】click
        aFst_Exe("cnv")
    End Sub

    Private Sub BtnDko1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDko1.Click
        ' 【どこでも『顧客番』】click
        aFst_Exe("dko")
    End Sub
#End Region

#Region "初期メニュの処理"
    '******************************************************************************************
    '''<summary>
    '''    プロパティの設定</summary>
    '******************************************************************************************
    Private Sub aFst_Prp()
        'フォームスタイル設定
        Call SheetHelpers.ApplyFormStyle(Me, MainContainer, True, z2FrmTtl)

        '自動バックアップを使う場合だけ、自動リストアを表示
        BtnRsa1.Visible = SheetHelpers.Features.bBakAuto

        ' BottomLabel also shows progress while aFst_Exe runs, so it starts with the title, and
        ' the Finally block puts the title back.
        BottomLabel.Text = z2FrmTtl
    End Sub

    '******************************************************************************************
    '''<summary>
    '''    各処理の実行</summary>
    '''<param name="qKnd">(INP)bak:手動バックアップ res:手動リストア rsa:自動リストア cnv:コンバージョン dko:どこでも『顧客番』</param>
    '******************************************************************************************
    Private Sub aFst_Exe(ByVal qKnd As String)
        ' 実行中はメニューを押せないようにする
        MenuPanel.Enabled = False
        ' The Close button is disabled along with the menu, so [閉じる] cannot be pressed while an
        ' operation or child dialog is running.
        BtnClo1.Enabled = False
        Cursor = Cursors.WaitCursor

        Try
            ' A code that matches no Case does nothing apart from the disable and restore cycle.
            Select Case qKnd
                Case "bak"
                    SheetHelpers.aZzc_BakResM(BottomLabel, "bak")           '進捗はBottomLabelに表示
                Case "res"
                    SheetHelpers.aZzc_BakResM(BottomLabel, "res")
                    ' 復元したＤＢファイルの見出し・初期値等を読み直す
                    AppUtilities.DummyFlag = DataLoader.PrepareDatabases(BottomLabel)
                ' Automatic restore gets no label, so only the following PrepareDatabases reports
                ' progress on BottomLabel. Both restore cases reload the databases, but backup
                ' does not. The result goes into DummyFlag and is not checked.
                Case "rsa"
                    SheetHelpers.aZzc_BakResA("res")
                    AppUtilities.DummyFlag = DataLoader.PrepareDatabases(BottomLabel)
                Case "cnv"
                    DialogLauncher.RunCommand("fst2", "")                   'コンバージョン画面
                ' The licence is checked twice. If it is not valid, fst4 runs first. fst5 opens
                ' only if the second check then passes, so if fst4 is cancelled nothing more
                ' happens.
                Case "dko"
                    ' サービス利用期間がなければ、先にサービスコード入力（未体験は "000" で一週間）
                    If SheetHelpers.IsLicenseValid() = False Then DialogLauncher.RunCommand("fst4", "")
                    If SheetHelpers.IsLicenseValid() = True Then DialogLauncher.RunCommand("fst5", "")   'どこでも『顧客番』画面
            End Select
        Catch ex As Exception
            ' The number and description come from the VB Err object rather than from ex. They are
            ' shown with the form title plus "エラー".
            With Err()
                My.Forms.RetryDialog.a_ErrDsp(.Number, z2FrmTtl & "エラー", .Description)
            End With
        Finally
            ' This runs whether the operation finished or threw, so the menu can be used again
            ' afterwards.
            Cursor = Cursors.Default
            MenuPanel.Enabled = True
            BtnClo1.Enabled = True
            BottomLabel.Text = z2FrmTtl
        End Try
    End Sub
#End Region

End Class
