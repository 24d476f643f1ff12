''' <summary>
''' Builds and shows a print preview of a document, with print and PDF output buttons. Load styles
''' the form, enables or disables output by the shared FlowKind setting and applies a saved custom
''' zoom. Shown scales the form and starts a timer whose tick builds the preview pages while a
''' centered label is displayed. Closing writes the current zoom back to local settings, which the
''' next load reads again.
''' </summary>
Public Class PrintPreviewForm
    '印刷プレビュ

    Private Const z2FrmTtl As String = "印刷プレビュ"

#Region "フォームイベント処理"
    Private Sub PrintPreviewForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期処理:フォームの表示
        AppUtilities.a_FrmHid(Me)
        '初期処理:項目のプロパティ設定
        aPrv_Prp()
        '初期処理:項目のイベント設定
        aPrv_Edi()
    End Sub
    Private Sub PrintPreviewForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'フォームの表示倍率を設定する
        AppUtilities.a_FrmMag(Me, 0.95, 0)
        'バックグラウンド処理のためのタイマーイベントをイネーブルにする
        FirstTimer.Enabled = True
    End Sub
    Private Sub PrintPreviewForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        aPrv_SetLcl()
    End Sub
    Private Sub BtnClo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClo1.Click
        Me.Close()
    End Sub
    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        SheetHelpers.ShowHelpTopic(Me, "prv1")
    End Sub
#End Region

#Region "タイマーイベント処理"
    ''' <summary>
    ''' The timer is turned off first so the pages are built only once; starting the work from the
    ''' timer after Shown lets the form appear before the build runs.
    ''' </summary>
    Private Sub FirstTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstTimer.Tick
        'カレントのタイマーイベントを一旦非活性にする
        FirstTimer.Enabled = False

        'プレビューイメージ作成中の表示
        aPrv_LblMsg(True)

        'プレビューイメージを作成する
        PrintPreviewHelper.PrintPages(PreviewControl, PreviewDocument)

        'プレビューイメージ作成中の表示
        aPrv_LblMsg(False)

        '次の処理メッセージを表示
        BottomLabel.Text = "印刷イメージを表示しています。"
        SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub
#End Region

#Region "ボタンイベント処理"
    Private Sub PdfButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PdfButton.Click
        'ファイル名領域設定処理をＰＤＦにする（後で他区分に設定しないこと）
        PrintPreviewHelper.Settings.FlowKind = 13

        'ＰＤＦ出力
        SheetHelpers.aZzc_PrnPdf(PreviewControl, PreviewDocument, 2)
    End Sub
    Private Sub BtnPrt1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrt1.Click
        'ファイル名領域設定処理を印刷にする（後で他区分に設定しないこと）
        PrintPreviewHelper.Settings.FlowKind = 11

        '印刷
        SheetHelpers.aZzc_PrnPdf(PreviewControl, PreviewDocument, 1)
    End Sub
#End Region

#Region "初期処理:項目のイベント設定"
    Private Sub aPrv_Edi()

        'ＰＤＦ出力ボタンの表示／非表示
        PdfButton.Visible = SheetHelpers.Features.bPdf
    End Sub
#End Region

#Region "メッセージ表示、非表示処理"
    Private Sub aPrv_LblMsg(ByVal bDsp As Boolean)
        With LblMsg1
            If bDsp Then
                ' Integer division centers the label, e.g. form width 910 and label width 300 give
                ' Left 305; a label larger than the form is clamped to 0.
                .Left = (Me.Width - .Width) \ 2
                .Top = (Me.Height - .Height) \ 2
                If .Left < 0 Then .Left = 0
                If .Top < 0 Then .Top = 0
                .Visible = True
            Else
                .Visible = False
            End If
            ' Refresh repaints at once, so the label shows or hides even while the following work
            ' holds the UI thread.
            .Refresh()
        End With
    End Sub
#End Region

#Region "初期処理:項目のプロパティ設定"
    Private Sub aPrv_Prp()

        'フォームのスタイル設定
        SheetHelpers.ApplyFormStyle(Me, PreviewContainer, True, z2FrmTtl)

        '処理モードによって印刷、ＰＤＦ出力処理を制限する
        BtnPrt1.Enabled = PrintPreviewHelper.Settings.FlowKind <> 21
        PdfButton.Enabled = PrintPreviewHelper.Settings.FlowKind <> 21

        '初期化処理
        With PreviewControl
            .Dock = DockStyle.Fill

            'ローカルファイルに保存されているプレビュズーム設定値を反映する
            If DataLoader.LocalSettings.bPrvCustom Then
                ' Errors from applying the saved zoom are ignored, so a bad value leaves the
                ' default zoom instead of stopping the load.
                Try
                    With .PreviewPane
                        .ZoomMode = C1.Win.C1Preview.ZoomModeEnum.Custom
                        .ZoomFactor = DataLoader.LocalSettings.dPrvZoom
                    End With
                Catch ex As Exception
                End Try
            End If

        End With

        '処理メッセージを表示
        BottomLabel.Text = "印刷プレビュのイメージを処理中です・・・"

        '表示ツールチップの設定
        AppUtilities.ShowToolTip(HelpButton, "表示しているウインドウのヘルプを表示します", 500, 5000)

        'フォームの限界サイズ設定
        With Me
            .MinimumSize = New Size(910, 600)
        End With

    End Sub
#End Region

#Region "画面の置き換え単位をローカルに保存する"
    Private Sub aPrv_SetLcl()

        ' Zoom is saved only when custom zoom is on, matching the load step that reads it.
        If DataLoader.LocalSettings.bPrvCustom Then
            Try
                DataLoader.LocalSettings.dPrvZoom = PreviewControl.PreviewPane.ZoomFactor
            Catch ex As Exception
            End Try
        End If

    End Sub
#End Region

End Class
