<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintProgressForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintProgressForm))
        Me.ProgressContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.HiddenPanel = New System.Windows.Forms.Panel()
        Me.PreviewControl = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.ReportDocument = New C1.C1Preview.C1PrintDocument()
        Me.StartupTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressContainer.SuspendLayout()
        Me.HiddenPanel.SuspendLayout()
        CType(Me.PreviewControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressContainer
        '
        Me.ProgressContainer.Controls.Add(Me.StatusLabel)
        Me.ProgressContainer.Controls.Add(Me.BottomLabel)
        Me.ProgressContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.ProgressContainer.Location = New System.Drawing.Point(8, 8)
        Me.ProgressContainer.Name = "ProgressContainer"
        Me.ProgressContainer.Size = New System.Drawing.Size(360, 112)
        Me.ProgressContainer.TabIndex = 48
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.StatusLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.White
        Me.StatusLabel.Location = New System.Drawing.Point(40, 24)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(280, 40)
        Me.StatusLabel.TabIndex = 14
        Me.StatusLabel.Text = "印刷／ＰＤＦ出力中です・・・"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 88)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(360, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'HiddenPanel
        '
        Me.HiddenPanel.BackColor = System.Drawing.Color.Gray
        Me.HiddenPanel.Controls.Add(Me.PreviewControl)
        Me.HiddenPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.HiddenPanel.Location = New System.Drawing.Point(386, 0)
        Me.HiddenPanel.Name = "HiddenPanel"
        Me.HiddenPanel.Size = New System.Drawing.Size(306, 330)
        Me.HiddenPanel.TabIndex = 49
        Me.HiddenPanel.Visible = False
        '
        'PreviewControl
        '
        Me.PreviewControl.AvailablePreviewActions = CType(57798656, C1.Win.C1Preview.C1PreviewActionFlags)
        Me.PreviewControl.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ImageSet = CType(6, C1.Win.C1Preview.ImageSetEnum)
        Me.PreviewControl.Location = New System.Drawing.Point(8, 8)
        Me.PreviewControl.Name = "PreviewControl"
        '
        'PreviewControl.OutlineView
        '
        Me.PreviewControl.NavigationPanelVisible = False
        Me.PreviewControl.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewControl.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.PreviewControl.PreviewOutlineView.Name = "OutlineView"
        Me.PreviewControl.PreviewOutlineView.Size = New System.Drawing.Size(165, 426)
        Me.PreviewControl.PreviewOutlineView.TabIndex = 0
        '
        'PreviewControl.PagePane
        '
        Me.PreviewControl.PreviewPane.Document = Me.ReportDocument
        Me.PreviewControl.PreviewPane.HideMargins = CType(0, C1.Win.C1Preview.HideMarginsFlags)
        Me.PreviewControl.PreviewPane.IntegrateExternalTools = True
        Me.PreviewControl.PreviewPane.MouseMode = CType(0, C1.Win.C1Preview.MouseModeEnum)
        Me.PreviewControl.PreviewPane.TabIndex = 0
        '
        'PreviewControl.TextSearchPanel
        '
        Me.PreviewControl.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.PreviewControl.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.PreviewControl.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.PreviewControl.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.PreviewControl.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.PreviewControl.PreviewTextSearchPanel.TabIndex = 0
        Me.PreviewControl.PreviewTextSearchPanel.Visible = False
        '
        'PreviewControl.ThumbnailView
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
        Me.PreviewControl.Size = New System.Drawing.Size(288, 296)
        Me.PreviewControl.StatusBarVisible = False
        Me.PreviewControl.TabIndex = 60
        Me.PreviewControl.TabStop = False
        '
        'PreviewControl.ToolBars.File.Open
        '
        Me.PreviewControl.ToolBars.File.Open.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Open.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Open.Name = "btnFileOpen"
        Me.PreviewControl.ToolBars.File.Open.Size = New System.Drawing.Size(32, 22)
        Me.PreviewControl.ToolBars.File.Open.Tag = "C1PreviewActionEnum.FileOpen"
        Me.PreviewControl.ToolBars.File.Open.ToolTipText = "ファイルを開く"
        Me.PreviewControl.ToolBars.File.Open.Visible = False
        '
        'PreviewControl.ToolBars.File.PageSetup
        '
        Me.PreviewControl.ToolBars.File.PageSetup.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.PageSetup.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.PageSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.PreviewControl.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.PageSetup.Tag = "C1PreviewActionEnum.PageSetup"
        Me.PreviewControl.ToolBars.File.PageSetup.ToolTipText = "ページ設定"
        Me.PreviewControl.ToolBars.File.PageSetup.Visible = False
        '
        'PreviewControl.ToolBars.File.Print
        '
        Me.PreviewControl.ToolBars.File.Print.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Print.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Print.Name = "btnPrint"
        Me.PreviewControl.ToolBars.File.Print.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.Print.Tag = "C1PreviewActionEnum.Print"
        Me.PreviewControl.ToolBars.File.Print.ToolTipText = "印刷"
        Me.PreviewControl.ToolBars.File.Print.Visible = False
        '
        'PreviewControl.ToolBars.File.Reflow
        '
        Me.PreviewControl.ToolBars.File.Reflow.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Reflow.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Reflow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Reflow.Name = "btnReflow"
        Me.PreviewControl.ToolBars.File.Reflow.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.Reflow.Tag = "C1PreviewActionEnum.Reflow"
        Me.PreviewControl.ToolBars.File.Reflow.ToolTipText = "リフロー"
        Me.PreviewControl.ToolBars.File.Reflow.Visible = False
        '
        'PreviewControl.ToolBars.File.Save
        '
        Me.PreviewControl.ToolBars.File.Save.Image = CType(resources.GetObject("XpvPrv1.ToolBars.File.Save.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.File.Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.File.Save.Name = "btnFileSave"
        Me.PreviewControl.ToolBars.File.Save.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.File.Save.Tag = "C1PreviewActionEnum.FileSave"
        Me.PreviewControl.ToolBars.File.Save.ToolTipText = "ファイルの保存"
        Me.PreviewControl.ToolBars.File.Save.Visible = False
        '
        'PreviewControl.ToolBars.Navigation.GoFirst
        '
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoFirst.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Name = "btnGoFirst"
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Size = New System.Drawing.Size(23, 26)
        Me.PreviewControl.ToolBars.Navigation.GoFirst.Tag = "C1PreviewActionEnum.GoFirst"
        Me.PreviewControl.ToolBars.Navigation.GoFirst.ToolTipText = "最初のページへ移動"
        '
        'PreviewControl.ToolBars.Navigation.GoLast
        '
        Me.PreviewControl.ToolBars.Navigation.GoLast.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoLast.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoLast.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoLast.Name = "btnGoLast"
        Me.PreviewControl.ToolBars.Navigation.GoLast.Size = New System.Drawing.Size(23, 20)
        Me.PreviewControl.ToolBars.Navigation.GoLast.Tag = "C1PreviewActionEnum.GoLast"
        Me.PreviewControl.ToolBars.Navigation.GoLast.ToolTipText = "最後のページへ移動"
        '
        'PreviewControl.ToolBars.Navigation.GoNext
        '
        Me.PreviewControl.ToolBars.Navigation.GoNext.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoNext.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoNext.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoNext.Name = "btnGoNext"
        Me.PreviewControl.ToolBars.Navigation.GoNext.Size = New System.Drawing.Size(23, 20)
        Me.PreviewControl.ToolBars.Navigation.GoNext.Tag = "C1PreviewActionEnum.GoNext"
        Me.PreviewControl.ToolBars.Navigation.GoNext.ToolTipText = "次のページへ移動"
        '
        'PreviewControl.ToolBars.Navigation.GoPrev
        '
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Navigation.GoPrev.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Navigation.GoPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Name = "btnGoPrev"
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Size = New System.Drawing.Size(23, 26)
        Me.PreviewControl.ToolBars.Navigation.GoPrev.Tag = "C1PreviewActionEnum.GoPrev"
        Me.PreviewControl.ToolBars.Navigation.GoPrev.ToolTipText = "前のページへ移動"
        '
        'PreviewControl.ToolBars.Navigation.HistoryNext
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
        'PreviewControl.ToolBars.Navigation.HistoryPrev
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
        'PreviewControl.ToolBars.Navigation.LblOfPages
        '
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Name = "lblOfPages"
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Size = New System.Drawing.Size(27, 20)
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Tag = "C1PreviewActionEnum.GoPageCount"
        Me.PreviewControl.ToolBars.Navigation.LblOfPages.Text = "/ 0"
        '
        'PreviewControl.ToolBars.Navigation.LblPage
        '
        Me.PreviewControl.ToolBars.Navigation.LblPage.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.LblPage.Name = "lblPage"
        Me.PreviewControl.ToolBars.Navigation.LblPage.Size = New System.Drawing.Size(48, 26)
        Me.PreviewControl.ToolBars.Navigation.LblPage.Tag = "C1PreviewActionEnum.GoPageLabel"
        Me.PreviewControl.ToolBars.Navigation.LblPage.Text = "ページ"
        '
        'PreviewControl.ToolBars.Navigation.PageNo
        '
        Me.PreviewControl.ToolBars.Navigation.PageNo.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Navigation.PageNo.Name = "txtPageNo"
        Me.PreviewControl.ToolBars.Navigation.PageNo.Size = New System.Drawing.Size(34, 27)
        Me.PreviewControl.ToolBars.Navigation.PageNo.Tag = "C1PreviewActionEnum.GoPageNumber"
        Me.PreviewControl.ToolBars.Navigation.PageNo.Text = "1"
        Me.PreviewControl.ToolBars.Navigation.ToolTipPageNo = Nothing
        '
        'PreviewControl.ToolBars.Page.Continuous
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
        'PreviewControl.ToolBars.Page.Facing
        '
        Me.PreviewControl.ToolBars.Page.Facing.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.Facing.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.Facing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.PreviewControl.ToolBars.Page.Facing.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.Facing.Tag = "C1PreviewActionEnum.PageFacing"
        Me.PreviewControl.ToolBars.Page.Facing.ToolTipText = "見開きページ"
        Me.PreviewControl.ToolBars.Page.Facing.Visible = False
        '
        'PreviewControl.ToolBars.Page.FacingContinuous
        '
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.FacingContinuous.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.FacingContinuous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Tag = "C1PreviewActionEnum.PageFacingContinuous"
        Me.PreviewControl.ToolBars.Page.FacingContinuous.ToolTipText = "連続見開きページ"
        Me.PreviewControl.ToolBars.Page.FacingContinuous.Visible = False
        '
        'PreviewControl.ToolBars.Page.Single
        '
        Me.PreviewControl.ToolBars.Page.Single.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Page.Single.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Page.Single.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.PreviewControl.ToolBars.Page.Single.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Page.Single.Tag = "C1PreviewActionEnum.PageSingle"
        Me.PreviewControl.ToolBars.Page.Single.ToolTipText = "単一ページ"
        Me.PreviewControl.ToolBars.Page.Single.Visible = False
        '
        'PreviewControl.ToolBars.Text.Find
        '
        Me.PreviewControl.ToolBars.Text.Find.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Text.Find.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Text.Find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Text.Find.Name = "btnFind"
        Me.PreviewControl.ToolBars.Text.Find.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Text.Find.Tag = "C1PreviewActionEnum.Find"
        Me.PreviewControl.ToolBars.Text.Find.ToolTipText = "テキストの検索"
        Me.PreviewControl.ToolBars.Text.Find.Visible = False
        '
        'PreviewControl.ToolBars.Text.Hand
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
        'PreviewControl.ToolBars.Text.SelectText
        '
        Me.PreviewControl.ToolBars.Text.SelectText.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Text.SelectText.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Text.SelectText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.PreviewControl.ToolBars.Text.SelectText.Size = New System.Drawing.Size(23, 22)
        Me.PreviewControl.ToolBars.Text.SelectText.Tag = "C1PreviewActionEnum.SelectTextTool"
        Me.PreviewControl.ToolBars.Text.SelectText.ToolTipText = "テキスト選択ツール"
        Me.PreviewControl.ToolBars.Text.SelectText.Visible = False
        '
        'PreviewControl.ToolBars.Zoom.DropZoomFactor
        '
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Name = "dropZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Size = New System.Drawing.Size(13, 24)
        Me.PreviewControl.ToolBars.Zoom.DropZoomFactor.Tag = "C1PreviewActionEnum.ZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.ToolTipZoomFactor = Nothing
        '
        'PreviewControl.ToolBars.Zoom.ZoomFactor
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Name = "txtZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Size = New System.Drawing.Size(50, 27)
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Tag = "C1PreviewActionEnum.ZoomFactor"
        Me.PreviewControl.ToolBars.Zoom.ZoomFactor.Text = "100%"
        '
        'PreviewControl.ToolBars.Zoom.ZoomIn
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomIn.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Name = "btnZoomIn"
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.Tag = "C1PreviewActionEnum.ZoomIn"
        Me.PreviewControl.ToolBars.Zoom.ZoomIn.ToolTipText = "ズームイン"
        '
        'PreviewControl.ToolBars.Zoom.ZoomInTool
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomInTool.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Name = "itemZoomInTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Size = New System.Drawing.Size(195, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Tag = "C1PreviewActionEnum.ZoomInTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.Text = "ズームインツール"
        Me.PreviewControl.ToolBars.Zoom.ZoomInTool.ToolTipText = "ズームインツール"
        '
        'PreviewControl.ToolBars.Zoom.ZoomOut
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomOut.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Name = "btnZoomOut"
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Size = New System.Drawing.Size(23, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.Tag = "C1PreviewActionEnum.ZoomOut"
        Me.PreviewControl.ToolBars.Zoom.ZoomOut.ToolTipText = "ズームアウト"
        '
        'PreviewControl.ToolBars.Zoom.ZoomOutTool
        '
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Image = CType(resources.GetObject("XpvPrv1.ToolBars.Zoom.ZoomOutTool.Image"), System.Drawing.Image)
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Name = "itemZoomOutTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Size = New System.Drawing.Size(195, 24)
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Tag = "C1PreviewActionEnum.ZoomOutTool"
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.Text = "ズームアウトツール"
        Me.PreviewControl.ToolBars.Zoom.ZoomOutTool.ToolTipText = "ズームアウトツール"
        '
        'PreviewControl.ToolBars.Zoom.ZoomTool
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
        'ReportDocument
        '
        Me.ReportDocument.PageLayouts.Default.PageSettings = New C1.C1Preview.C1PageSettings(False, System.Drawing.Printing.PaperKind.A4, False, "25.4mm", "25.4mm", "25.4mm", "25.4mm")
        '
        'PrintProgressForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.HiddenPanel)
        Me.Controls.Add(Me.ProgressContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintProgressForm"
        Me.ShowInTaskbar = False
        Me.ProgressContainer.ResumeLayout(False)
        Me.HiddenPanel.ResumeLayout(False)
        CType(Me.PreviewControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewControl.ResumeLayout(False)
        Me.PreviewControl.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents HiddenPanel As System.Windows.Forms.Panel
    Friend WithEvents PreviewControl As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents ReportDocument As C1.C1Preview.C1PrintDocument
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents StartupTimer As System.Windows.Forms.Timer
End Class
