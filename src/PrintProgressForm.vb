''' <summary>
''' Shows a progress form while printing runs. Load sets the caption and labels from
''' PrintPreviewHelper.Settings.FlowKind, Shown centres the form and starts StartupTimer, and the
''' timer's tick prints and then closes the form.
''' </summary>
Public Class PrintProgressForm
    Const z2FrmTtl As String = "印刷中"
#Region "フォームロード・アクティベート"
    Private Sub PrintProgressForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AppUtilities.a_FrmHid(Me) '非表示
        Call aPri_Prp() '印刷プロパティ
    End Sub
    Private Sub PrintProgressForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Call AppUtilities.a_FrmCtr(Me, False) '中央
        Me.StartupTimer.Enabled = True '表示
        Call SheetHelpers.aZzc_Msg(False, "しばらくお待ちください…")
    End Sub
#End Region

#Region "初期処理"
    '
    Private Sub StartupTimer_Tick(sender As Object, e As EventArgs) Handles StartupTimer.Tick
        ' Stopped first so the print work runs only once.
        Me.StartupTimer.Enabled = False '一旦停止

        Call PrintPreviewHelper.PrintPages(Me.PreviewControl, Me.ReportDocument) '基本印刷

        ' Kinds 11, 171 and 172 call aZzc_PrnPdf with 1, kind 13 calls it with 2, and any other
        ' kind gets only the basic print above.
        Select Case PrintPreviewHelper.Settings.FlowKind
            Case 11
                Call SheetHelpers.aZzc_PrnPdf(Me.PreviewControl, Me.ReportDocument, 1)
                '**********
            'ＰＤＦ出力
                '**********
            Case 13
                Call SheetHelpers.aZzc_PrnPdf(Me.PreviewControl, Me.ReportDocument, 2)
            Case 171, 172
                Call SheetHelpers.aZzc_PrnPdf(Me.PreviewControl, Me.ReportDocument, 1)
            Case Else

        End Select
        '
        Me.Close()
    End Sub
#End Region

#Region "共通関数群"
    '
    Private Sub aPri_Prp()
        Dim sPrn1 As String = ""

        ' Only kind 13 gets the PDF wording, so kinds 11, 171 and 172 still show the print
        ' wording.
        Select Case PrintPreviewHelper.Settings.FlowKind
            Case 13
                sPrn1 = "ＰＤＦ処理"
            Case Else
                sPrn1 = "印刷処理"
        End Select

        Call SheetHelpers.ApplyFormStyle(Me, Me.ProgressContainer, True, sPrn1)

        Me.StatusLabel.Text = sPrn1 & "中です・・・"
        Me.BottomLabel.Text = "しばらくお待ちください。"
    End Sub
#End Region

End Class
