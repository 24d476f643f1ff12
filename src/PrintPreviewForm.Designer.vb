<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintPreviewForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintPreviewForm))
        Me.PreviewContainer = New GrapeCity.Win.Containers.GcContainer
        Me.LblMsg1 = New System.Windows.Forms.Label
        Me.PreviewControl = New C1.Win.C1Preview.C1PrintPreviewControl
        Me.PreviewDocument = New C1.C1Preview.C1PrintDocument
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.HelpButton = New System.Windows.Forms.Button
        Me.PdfButton = New System.Windows.Forms.Button
        Me.BtnPrt1 = New System.Windows.Forms.Button
        Me.BtnClo1 = New System.Windows.Forms.Button
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.FirstTimer = New System.Windows.Forms.Timer(Me.components)
        Me.PreviewContainer.SuspendLayout()
        CType(Me.PreviewControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewControl.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PreviewContainer
        '
        Me.PreviewContainer.Controls.Add(Me.LblMsg1)
        Me.PreviewContainer.Controls.Add(Me.PreviewControl)
        Me.PreviewContainer.Controls.Add(Me.PnlTop1)
        Me.PreviewContainer.Controls.Add(Me.BottomLabel)
        Me.PreviewContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DarkToLight, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.PreviewContainer.Location = New System.Drawing.Point(8, 8)
        Me.PreviewContainer.Name = "XplBak1"
        Me.PreviewContainer.Size = New System.Drawing.Size(760, 608)
        Me.PreviewContainer.TabIndex = 44
        '
        'LblMsg1
        '
        Me.LblMsg1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.LblMsg1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblMsg1.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMsg1.ForeColor = System.Drawing.Color.White
        Me.LblMsg1.Location = New System.Drawing.Point(312, 280)
        Me.LblMsg1.Name = "LblMsg1"
        Me.LblMsg1.Size = New System.Drawing.Size(400, 192)
        Me.LblMsg1.TabIndex = 45
        Me.LblMsg1.Text = "印刷プレビュのイメージを作成中です・・・" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "イメージ作成処理には時間を要しますので、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "お待ちいただけますようお願い申しあげます。"
        Me.LblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblMsg1.Visible = False
        '
        'PreviewControl
        '
        Me.PreviewControl.AvailablePreviewActions = CType(57798656, C1.Win.C1Preview.C1PreviewActionFlags)
        Me.PreviewControl.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ImageSet = C1.Win.C1Preview.ImageSetEnum.VisualStudio2005
        Me.PreviewControl.Location = New System.Drawing.Point(8, 64)
        Me.PreviewControl.Name = "XpvPrv1"
        Me.PreviewControl.NavigationPanelVisible = False
        '
        '
        '
        Me.PreviewControl.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewControl.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.PreviewControl.PreviewOutlineView.Name = "OutlineView"
        Me.PreviewControl.PreviewOutlineView.Size = New System.Drawing.Size(165, 426)
        Me.PreviewControl.PreviewOutlineView.TabIndex = 0
        '
        '
        '
        Me.PreviewControl.PreviewPane.Document = Me.PreviewDocument
        Me.PreviewControl.PreviewPane.HideMargins = CType(0, C1.Win.C1Preview.HideMarginsFlags)
        Me.PreviewControl.PreviewPane.IntegrateExternalTools = True
        Me.PreviewControl.PreviewPane.MouseMode = C1.Win.C1Preview.MouseModeEnum.Hand
        Me.PreviewControl.PreviewPane.TabIndex = 0
        '
        '
        '
        Me.PreviewControl.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.PreviewControl.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.PreviewControl.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.PreviewControl.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.PreviewControl.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.PreviewControl.PreviewTextSearchPanel.TabIndex = 0
        Me.PreviewControl.PreviewTextSearchPanel.Visible = False
        '
        '
        '
        Me.PreviewControl.PreviewThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewControl.PreviewThumbnailView.HideSelection = False
        Me.PreviewControl.PreviewThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.PreviewControl.PreviewThumbnailView.Name = "ThumbnailView"
        Me.PreviewControl.PreviewThumbnailView.OwnerDraw = True
        Me.PreviewControl.PreviewThumbnailView.Size = New System.Drawing.Size(165, 426)
        Me.PreviewControl.PreviewThumbnailView.TabIndex = 0
        Me.PreviewControl.PreviewThumbnailView.ThumbnailSize = New System.Drawing.Size(96, 96)
        Me.PreviewControl.PreviewThumbnailView.UseImageAsThumbnail = False
        Me.PreviewControl.Size = New System.Drawing.Size(568, 512)
        Me.PreviewControl.StatusBarVisible = False
        Me.PreviewControl.TabIndex = 44
        Me.PreviewControl.TabStop = False
        '
        '
        '
        Me.PreviewControl.ToolBars.File.Open.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Open.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Open.Name = "btnFileOpen"
        Me.PreviewControl.ToolBars.File.Open.Size = New System.Drawing.Size(32, 22)
        Me.PreviewControl.ToolBars.File.Open.Tag = "C1PreviewActionEnum.FileOpen"
        Me.PreviewControl.ToolBars.File.Open.ToolTipText = "ファイルを開く"
        Me.PreviewControl.ToolBars.File.Open.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.File.PageSetup.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.PageSetup.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.PageSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.PreviewControl.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.PageSetup.Tag = "C1PreviewActionEnum.PageSetup"
        Me.PreviewControl.ToolBars.File.PageSetup.ToolTipText = "ページ設定"
        Me.PreviewControl.ToolBars.File.PageSetup.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.File.Print.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Print.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Print.Name = "btnPrint"
        Me.PreviewControl.ToolBars.File.Print.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.Print.Tag = "C1PreviewActionEnum.Print"
        Me.PreviewControl.ToolBars.File.Print.ToolTipText = "印刷"
        Me.PreviewControl.ToolBars.File.Print.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.File.Reflow.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Reflow.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Reflow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Reflow.Name = "btnReflow"
        Me.PreviewControl.ToolBars.File.Reflow.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.Reflow.Tag = "C1PreviewActionEnum.Reflow"
        Me.PreviewControl.ToolBars.File.Reflow.ToolTipText = "リフロー"
        Me.PreviewControl.ToolBars.File.Reflow.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.File.Save.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Save.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Save.Name = "btnFileSave"
        Me.PreviewControl.ToolBars.File.Save.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.Save.Tag = "C1PreviewActionEnum.FileSave"
        Me.PreviewControl.ToolBars.File.Save.ToolTipText = "ファイルの保存"
        Me.PreviewControl.ToolBars.File.Save.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoFirst.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Name = "btnGoFirst"
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Tag = "C1PreviewActionEnum.GoFirst"
        Me.PreviewControl.ToolBars.Navigation.GoFirst.ToolTipText = "最初のページへ移動"
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.GoLast.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoLast.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoLast.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoLast.Name = "btnGoLast"
        Me.PreviewControl.ToolBars.Navigation.GoLast.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Navigation.GoLast.Tag = "C1PreviewActionEnum.GoLast"
        Me.PreviewControl.ToolBars.Navigation.GoLast.ToolTipText = "最後のページへ移動"
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.GoNext.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoNext.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoNext.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoNext.Name = "btnGoNext"
        Me.PreviewControl.ToolBars.Navigation.GoNext.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Navigation.GoNext.Tag = "C1PreviewActionEnum.GoNext"
        Me.PreviewControl.ToolBars.Navigation.GoNext.ToolTipText = "次のページへ移動"
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoPrev.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Name = "btnGoPrev"
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Tag = "C1PreviewActionEnum.GoPrev"
        Me.PreviewControl.ToolBars.Navigation.GoPrev.ToolTipText = "前のページへ移動"
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.HistoryNext.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.Name = "btnHistoryNext"
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.Size = New System.Drawing.Size(32, 24)
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.Tag = "C1PreviewActionEnum.HistoryNext"
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.ToolTipText = "次の画面"
        Me.PreviewControl.ToolBars.Navigation.HistoryNext.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.HistoryPrev.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.Name = "btnHistoryPrev"
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.Size = New System.Drawing.Size(32, 24)
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.Tag = "C1PreviewActionEnum.HistoryPrev"
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.ToolTipText = "前の画面"
        Me.PreviewControl.ToolBars.Navigation.HistoryPrev.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Name = "lblOfPages"
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Size = New System.Drawing.Size(27, 24)
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Tag = "C1PreviewActionEnum.GoPageCount"
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Text = "/ 0"
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.LblPage.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.LblPage.Name = "lblPage"
        Me.PreviewControl.ToolBars.Navigation.LblPage.Size = New System.Drawing.Size(48, 24)
        Me.PreviewControl.ToolBars.Navigation.LblPage.Tag = "C1PreviewActionEnum.GoPageLabel"
        Me.PreviewControl.ToolBars.Navigation.LblPage.Text = "ページ"
        '
        '
        '
        Me.PreviewControl.ToolBars.Navigation.PageNo.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.PageNo.Name = "txtPageNo"
        Me.PreviewControl.ToolBars.Navigation.PageNo.Size = New System.Drawing.Size(34, 27)
        Me.PreviewControl.ToolBars.Navigation.PageNo.Tag = "C1PreviewActionEnum.GoPageNumber"
        Me.PreviewControl.ToolBars.Navigation.PageNo.Text = "1"
        Me.PreviewControl.ToolBars.Navigation.ToolTipPageNo = Nothing
        '
        '
        '
        Me.PreviewControl.ToolBars.Page.Continuous.Checked = True
        Me.PreviewControl.ToolBars.Page.Continuous.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PreviewControl.ToolBars.Page.Continuous.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.Continuous.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.Continuous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.Continuous.Name = "btnPageContinuous"
        Me.PreviewControl.ToolBars.Page.Continuous.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.Continuous.Tag = "C1PreviewActionEnum.PageContinuous"
        Me.PreviewControl.ToolBars.Page.Continuous.ToolTipText = "連続ページ"
        Me.PreviewControl.ToolBars.Page.Continuous.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Page.Facing.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.Facing.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.Facing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.PreviewControl.ToolBars.Page.Facing.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.Facing.Tag = "C1PreviewActionEnum.PageFacing"
        Me.PreviewControl.ToolBars.Page.Facing.ToolTipText = "見開きページ"
        Me.PreviewControl.ToolBars.Page.Facing.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.FacingContinuous.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.FacingContinuous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Tag = "C1PreviewActionEnum.PageFacingContinuous"
        Me.PreviewControl.ToolBars.Page.FacingContinuous.ToolTipText = "連続見開きページ"
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Page.Single.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.Single.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.Single.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.PreviewControl.ToolBars.Page.Single.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.Single.Tag = "C1PreviewActionEnum.PageSingle"
        Me.PreviewControl.ToolBars.Page.Single.ToolTipText = "単一ページ"
        Me.PreviewControl.ToolBars.Page.Single.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Text.Find.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Text.Find.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Text.Find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Text.Find.Name = "btnFind"
        Me.PreviewControl.ToolBars.Text.Find.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Text.Find.Tag = "C1PreviewActionEnum.Find"
        Me.PreviewControl.ToolBars.Text.Find.ToolTipText = "テキストの検索"
        Me.PreviewControl.ToolBars.Text.Find.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Text.Hand.Checked = True
        Me.PreviewControl.ToolBars.Text.Hand.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PreviewControl.ToolBars.Text.Hand.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Text.Hand.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Text.Hand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Text.Hand.Name = "btnHandTool"
        Me.PreviewControl.ToolBars.Text.Hand.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Text.Hand.Tag = "C1PreviewActionEnum.HandTool"
        Me.PreviewControl.ToolBars.Text.Hand.ToolTipText = "ハンドツール"
        Me.PreviewControl.ToolBars.Text.Hand.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Text.SelectText.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Text.SelectText.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Text.SelectText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.PreviewControl.ToolBars.Text.SelectText.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Text.SelectText.Tag = "C1PreviewActionEnum.SelectTextTool"
        Me.PreviewControl.ToolBars.Text.SelectText.ToolTipText = "テキスト選択ツール"
        Me.PreviewControl.ToolBars.Text.SelectText.Visible = False
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Name = "dropZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Size = New System.Drawing.Size(13, 24)
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Tag = "C1PreviewActionEnum.ZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.ToolTipZoomFactor = Nothing
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Name = "txtZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Size = New System.Drawing.Size(50, 27)
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Tag = "C1PreviewActionEnum.ZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Text = "100%"
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomIn.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Name = "btnZoomIn"
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Tag = "C1PreviewActionEnum.ZoomIn"
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.ToolTipText = "ズームイン"
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomInTool.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Name = "itemZoomInTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Size = New System.Drawing.Size(195, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Tag = "C1PreviewActionEnum.ZoomInTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Text = "ズームインツール"
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.ToolTipText = "ズームインツール"
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomOut.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Name = "btnZoomOut"
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Tag = "C1PreviewActionEnum.ZoomOut"
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.ToolTipText = "ズームアウト"
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomOutTool.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Name = "itemZoomOutTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Size = New System.Drawing.Size(195, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Tag = "C1PreviewActionEnum.ZoomOutTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Text = "ズームアウトツール"
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.ToolTipText = "ズームアウトツール"
        '
        '
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.AutoToolTip = False
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviewControl.ToolBars.Zoom.ZoomInTool, Me.PreviewControl.ToolBars.Zoom.ZoomOutTool})
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomTool.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.Name = "btnZoomTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.Size = New System.Drawing.Size(32, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.Tag = "C1PreviewActionEnum.ZoomInTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomTool.ToolTipText = "ズームインツール"
        '
        'PreviewDocument
        '
        '
        '
        '
        Me.PreviewDocument.PageLayouts.Default.PageSettings = New C1.C1Preview.C1PageSettings(False, System.Drawing.Printing.PaperKind.A4, False, "25.4mm", "25.4mm", "25.4mm", "25.4mm")
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.PdfButton)
        Me.PnlTop1.Controls.Add(Me.BtnPrt1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(760, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(712, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 66
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'PdfButton
        '
        Me.PdfButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PdfButton.ForeColor = System.Drawing.Color.Black
        Me.PdfButton.Image = CType(resources.GetObject("BtnPdf1.Image"), System.Drawing.Image)
        Me.PdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.Location = New System.Drawing.Point(288, 8)
        Me.PdfButton.Name = "BtnPdf1"
        Me.PdfButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PdfButton.Size = New System.Drawing.Size(128, 40)
        Me.PdfButton.TabIndex = 65
        Me.PdfButton.Text = "ＰＤＦ出力(&F)"
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = True
        '
        'BtnPrt1
        '
        Me.BtnPrt1.Image = CType(resources.GetObject("BtnPrt1.Image"), System.Drawing.Image)
        Me.BtnPrt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrt1.Location = New System.Drawing.Point(152, 8)
        Me.BtnPrt1.Name = "BtnPrt1"
        Me.BtnPrt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrt1.Size = New System.Drawing.Size(112, 40)
        Me.BtnPrt1.TabIndex = 64
        Me.BtnPrt1.Text = "印刷(&P)"
        Me.BtnPrt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrt1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 42
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Rectangle, GrapeCity.Win.Common.GradientDirection.DiagonalDown, System.Drawing.Color.Lime, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 584)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(760, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Center
        '
        'FirstTimer
        '
        '
        'PrintPreviewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 618)
        Me.Controls.Add(Me.PreviewContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "prv1"
        Me.ShowInTaskbar = False
        Me.PreviewContainer.ResumeLayout(False)
        CType(Me.PreviewControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewControl.ResumeLayout(False)
        Me.PreviewControl.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PreviewContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PreviewControl As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents PreviewDocument As C1.C1Preview.C1PrintDocument
    Friend WithEvents LblMsg1 As System.Windows.Forms.Label
    Friend WithEvents FirstTimer As System.Windows.Forms.Timer
    Friend WithEvents BtnPrt1 As System.Windows.Forms.Button
    Friend WithEvents PdfButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
End Class
