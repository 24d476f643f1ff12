Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportPdfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMoveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileDownloadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileLoadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileCompactMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMergeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileDuplicateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssignFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileHistoryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileHideMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuEDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuEAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditFindMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFindNextMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSortMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewRefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewJournalMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.VbisMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VbicMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSepMap = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuVMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpTopicsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpWebsiteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HUpdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HQsuMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpVersionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpAboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HExeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpNotifyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.HCpcMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.AnalysisMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalysisItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnalysisItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalysisItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MnuAEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchUpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchFilterUpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BillingSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMscMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMsrMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.UOboMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UXpdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UImgMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSepZip = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportUpdatesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstFileSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SendMailMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrowseFilesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DChangeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSccMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DSkdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IpfSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DIpfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DIpgMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IpmSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DIpmMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BcfSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DBcfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuSepPdf = New System.Windows.Forms.ToolStripSeparator()
        Me.DPdfMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BcdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DBcdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MynSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.DMynMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaintenanceMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstPageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JumpToPageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousPageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.NextPageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JumpToAnchorMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastPageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SearchCurrentMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchUpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentInsertMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.RRctMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RRcpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RRpsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentUpdateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentDownloadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.RecentListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsInitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsHeaderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SHdmMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.SettingsPrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SImaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasswordSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.PasswordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SPwgMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnclassifiedSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.UnclassifiedMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.XpnTop1 = New GrapeCity.Win.Containers.GcContainer()
        Me.MynPanel = New System.Windows.Forms.Panel()
        Me.MynButton = New System.Windows.Forms.Button()
        Me.CheckPanel = New System.Windows.Forms.Panel()
        Me.DeleteHeaderCheckBox = New System.Windows.Forms.CheckBox()
        Me.DeleteSheetCheckBox = New System.Windows.Forms.CheckBox()
        Me.XtaNav1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GroupPicture = New System.Windows.Forms.PictureBox()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.MainToolbar = New System.Windows.Forms.ToolStrip()
        Me.SearchToolButton = New System.Windows.Forms.ToolStripButton()
        Me.SearchFilterToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ChangeSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolChangeButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolSaveCopyButton = New System.Windows.Forms.ToolStripButton()
        Me.ScheduleSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolSkipButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarIpfSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarIpfButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarIpgButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarIpmSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarIpmButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarBcfSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarBcfButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolRowInsertButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRctButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRcpButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarRpsButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolRowDeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolRowUpButton = New System.Windows.Forms.ToolStripButton()
        Me.DownloadToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ListToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.InitToolButton = New System.Windows.Forms.ToolStripButton()
        Me.HeaderToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.SaveToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolButton2 = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolButton = New System.Windows.Forms.ToolStripButton()
        Me.TolPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator02 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewWindowToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator03 = New System.Windows.Forms.ToolStripSeparator()
        Me.FormatCopyToolButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveToolButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator04 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitFlexToolButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.ExportToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDataToolMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator05 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolButton = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolButton = New System.Windows.Forms.ToolStripButton()
        Me.PasteToolButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator06 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindToolButton = New System.Windows.Forms.ToolStripButton()
        Me.FindNextToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator07 = New System.Windows.Forms.ToolStripSeparator()
        Me.GridToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator08 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolMscButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolMsrButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolMseButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator09 = New System.Windows.Forms.ToolStripSeparator()
        Me.LeftExpander = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnCst1 = New System.Windows.Forms.Button()
        Me.PicExp1 = New System.Windows.Forms.PictureBox()
        Me.MainSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.MenuStrip.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.XpnTop1.SuspendLayout()
        Me.MynPanel.SuspendLayout()
        Me.CheckPanel.SuspendLayout()
        CType(Me.XtaNav1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainToolbar.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.LeftExpander.SuspendLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 544)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(912, 26)
        Me.BottomLabel.TabIndex = 11
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveFileMenuItem, Me.ToolStripSeparator1, Me.PrintFileMenuItem, Me.PrintPreviewFileMenuItem, Me.ExportPdfMenuItem, Me.GroupSeparator, Me.GroupMenuItem, Me.ToolStripSeparator22, Me.NewFileMenuItem, Me.FileCopyMenuItem, Me.FileMoveMenuItem, Me.FileDownloadMenuItem, Me.ToolStripSeparator3, Me.FileLoadMenuItem, Me.ToolStripSeparator4, Me.AssignFileMenuItem, Me.SaveAsFileMenuItem, Me.FileHistoryMenuItem, Me.FileHideMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(85, 22)
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'SaveFileMenuItem
        '
        Me.SaveFileMenuItem.Image = CType(resources.GetObject("MnuFSve.Image"), System.Drawing.Image)
        Me.SaveFileMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveFileMenuItem.Name = "SaveFileMenuItem"
        Me.SaveFileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveFileMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.SaveFileMenuItem.Text = "保存(&S)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(260, 6)
        '
        'PrintFileMenuItem
        '
        Me.PrintFileMenuItem.Image = CType(resources.GetObject("MnuFPrt.Image"), System.Drawing.Image)
        Me.PrintFileMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintFileMenuItem.Name = "PrintFileMenuItem"
        Me.PrintFileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintFileMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.PrintFileMenuItem.Text = "印刷(&P)"
        '
        'PrintPreviewFileMenuItem
        '
        Me.PrintPreviewFileMenuItem.Image = CType(resources.GetObject("MnuFPrv.Image"), System.Drawing.Image)
        Me.PrintPreviewFileMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewFileMenuItem.Name = "PrintPreviewFileMenuItem"
        Me.PrintPreviewFileMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintPreviewFileMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.PrintPreviewFileMenuItem.Text = "印刷プレビュ(&V)"
        '
        'ExportPdfMenuItem
        '
        Me.ExportPdfMenuItem.Image = CType(resources.GetObject("MnuFPdf.Image"), System.Drawing.Image)
        Me.ExportPdfMenuItem.Name = "ExportPdfMenuItem"
        Me.ExportPdfMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.ExportPdfMenuItem.Text = "ＰＤＦ出力(&F)"
        '
        'GroupSeparator
        '
        Me.GroupSeparator.Name = "GroupSeparator"
        Me.GroupSeparator.Size = New System.Drawing.Size(260, 6)
        '
        'GroupMenuItem
        '
        Me.GroupMenuItem.Image = CType(resources.GetObject("MnuFGrp.Image"), System.Drawing.Image)
        Me.GroupMenuItem.Name = "GroupMenuItem"
        Me.GroupMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.GroupMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.GroupMenuItem.Text = "グループ変更(&G)"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(260, 6)
        '
        'NewFileMenuItem
        '
        Me.NewFileMenuItem.Image = CType(resources.GetObject("MnuFNew.Image"), System.Drawing.Image)
        Me.NewFileMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewFileMenuItem.Name = "NewFileMenuItem"
        Me.NewFileMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewFileMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.NewFileMenuItem.Text = "顧客ファイル新規作成(&N)"
        '
        'FileCopyMenuItem
        '
        Me.FileCopyMenuItem.Image = CType(resources.GetObject("MnuFFcp.Image"), System.Drawing.Image)
        Me.FileCopyMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileCopyMenuItem.Name = "FileCopyMenuItem"
        Me.FileCopyMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileCopyMenuItem.Text = "顧客ファイルコピー(&C)"
        '
        'FileMoveMenuItem
        '
        Me.FileMoveMenuItem.Image = CType(resources.GetObject("MnuFFmv.Image"), System.Drawing.Image)
        Me.FileMoveMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMoveMenuItem.Name = "FileMoveMenuItem"
        Me.FileMoveMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileMoveMenuItem.Text = "顧客ファイル移動(&M)"
        '
        'FileDownloadMenuItem
        '
        Me.FileDownloadMenuItem.Image = CType(resources.GetObject("MnuFFdl.Image"), System.Drawing.Image)
        Me.FileDownloadMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileDownloadMenuItem.Name = "FileDownloadMenuItem"
        Me.FileDownloadMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.FileDownloadMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileDownloadMenuItem.Text = "顧客ファイル削除(&D)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(260, 6)
        '
        'FileLoadMenuItem
        '
        Me.FileLoadMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileCompactMenuItem, Me.FileMergeMenuItem, Me.FileDuplicateMenuItem})
        Me.FileLoadMenuItem.Image = CType(resources.GetObject("MnuFFlx.Image"), System.Drawing.Image)
        Me.FileLoadMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileLoadMenuItem.Name = "FileLoadMenuItem"
        Me.FileLoadMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileLoadMenuItem.Text = "複数顧客ファイル処理(&X)"
        '
        'FileCompactMenuItem
        '
        Me.FileCompactMenuItem.Image = CType(resources.GetObject("MnuFFcx2.Image"), System.Drawing.Image)
        Me.FileCompactMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileCompactMenuItem.Name = "FileCompactMenuItem"
        Me.FileCompactMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileCompactMenuItem.Text = "複数顧客ファイルコピー(&C)"
        '
        'FileMergeMenuItem
        '
        Me.FileMergeMenuItem.Image = CType(resources.GetObject("MnuFFmx2.Image"), System.Drawing.Image)
        Me.FileMergeMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileMergeMenuItem.Name = "FileMergeMenuItem"
        Me.FileMergeMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileMergeMenuItem.Text = "複数顧客ファイル移動(&M)"
        '
        'FileDuplicateMenuItem
        '
        Me.FileDuplicateMenuItem.Image = CType(resources.GetObject("MnuFFdx2.Image"), System.Drawing.Image)
        Me.FileDuplicateMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileDuplicateMenuItem.Name = "FileDuplicateMenuItem"
        Me.FileDuplicateMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FileDuplicateMenuItem.Text = "複数顧客ファイル削除(&D)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(260, 6)
        '
        'AssignFileMenuItem
        '
        Me.AssignFileMenuItem.Image = CType(resources.GetObject("MnuFAsi.Image"), System.Drawing.Image)
        Me.AssignFileMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.AssignFileMenuItem.Name = "AssignFileMenuItem"
        Me.AssignFileMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.AssignFileMenuItem.Text = "「一覧選択」インポート(&I)"
        '
        'SaveAsFileMenuItem
        '
        Me.SaveAsFileMenuItem.Image = CType(resources.GetObject("MnuFAse.Image"), System.Drawing.Image)
        Me.SaveAsFileMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.SaveAsFileMenuItem.Name = "SaveAsFileMenuItem"
        Me.SaveAsFileMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.SaveAsFileMenuItem.Text = "「一覧選択」エクスポート(&E)"
        '
        'FileHistoryMenuItem
        '
        Me.FileHistoryMenuItem.Image = CType(resources.GetObject("MnuFAhi.Image"), System.Drawing.Image)
        Me.FileHistoryMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileHistoryMenuItem.Name = "FileHistoryMenuItem"
        Me.FileHistoryMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileHistoryMenuItem.Text = "「履歴入力」インポート(&H)"
        '
        'FileHideMenuItem
        '
        Me.FileHideMenuItem.Image = CType(resources.GetObject("MnuFAhe.Image"), System.Drawing.Image)
        Me.FileHideMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.FileHideMenuItem.Name = "FileHideMenuItem"
        Me.FileHideMenuItem.Size = New System.Drawing.Size(263, 22)
        Me.FileHideMenuItem.Text = "「履歴入力」エクスポート(&O)"
        '
        'EditMenu
        '
        Me.EditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoEditMenuItem, Me.ToolStripSeparator6, Me.CutEditMenuItem, Me.CopyEditMenuItem, Me.PasteEditMenuItem, Me.MnuEDel, Me.ToolStripSeparator7, Me.MnuEAll, Me.ToolStripSeparator5, Me.EditFindMenuItem, Me.EditFindNextMenuItem})
        Me.EditMenu.Name = "EditMenu"
        Me.EditMenu.Size = New System.Drawing.Size(61, 22)
        Me.EditMenu.Text = "編集(&E)"
        '
        'UndoEditMenuItem
        '
        Me.UndoEditMenuItem.Image = CType(resources.GetObject("MnuEUdo.Image"), System.Drawing.Image)
        Me.UndoEditMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.UndoEditMenuItem.Name = "UndoEditMenuItem"
        Me.UndoEditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoEditMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.UndoEditMenuItem.Text = "元に戻す(&U)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(198, 6)
        '
        'CutEditMenuItem
        '
        Me.CutEditMenuItem.Image = CType(resources.GetObject("MnuECut.Image"), System.Drawing.Image)
        Me.CutEditMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CutEditMenuItem.Name = "CutEditMenuItem"
        Me.CutEditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutEditMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.CutEditMenuItem.Text = "切り取り(&T)"
        '
        'CopyEditMenuItem
        '
        Me.CopyEditMenuItem.Image = CType(resources.GetObject("MnuECpy.Image"), System.Drawing.Image)
        Me.CopyEditMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.CopyEditMenuItem.Name = "CopyEditMenuItem"
        Me.CopyEditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyEditMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.CopyEditMenuItem.Text = "コピー(&C)"
        '
        'PasteEditMenuItem
        '
        Me.PasteEditMenuItem.Image = CType(resources.GetObject("MnuEPst.Image"), System.Drawing.Image)
        Me.PasteEditMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PasteEditMenuItem.Name = "PasteEditMenuItem"
        Me.PasteEditMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteEditMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.PasteEditMenuItem.Text = "貼り付け(&P)"
        '
        'MnuEDel
        '
        Me.MnuEDel.Image = CType(resources.GetObject("MnuEDel.Image"), System.Drawing.Image)
        Me.MnuEDel.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.MnuEDel.Name = "MnuEDel"
        Me.MnuEDel.Size = New System.Drawing.Size(201, 22)
        Me.MnuEDel.Text = "削除(&D)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(198, 6)
        '
        'MnuEAll
        '
        Me.MnuEAll.Image = CType(resources.GetObject("MnuEAll.Image"), System.Drawing.Image)
        Me.MnuEAll.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.MnuEAll.Name = "MnuEAll"
        Me.MnuEAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.MnuEAll.Size = New System.Drawing.Size(201, 22)
        Me.MnuEAll.Text = "すべて選択(&A)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(198, 6)
        '
        'EditFindMenuItem
        '
        Me.EditFindMenuItem.Image = CType(resources.GetObject("MnuEFnd.Image"), System.Drawing.Image)
        Me.EditFindMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.EditFindMenuItem.Name = "EditFindMenuItem"
        Me.EditFindMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.EditFindMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.EditFindMenuItem.Text = "検索(&F)"
        '
        'EditFindNextMenuItem
        '
        Me.EditFindNextMenuItem.Image = CType(resources.GetObject("MnuEFne.Image"), System.Drawing.Image)
        Me.EditFindNextMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.EditFindNextMenuItem.Name = "EditFindNextMenuItem"
        Me.EditFindNextMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.EditFindNextMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.EditFindNextMenuItem.Text = "次を検索(&N)"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewSortMenuItem, Me.ToolStripSeparator23, Me.ViewRefreshMenuItem, Me.ToolStripSeparator24, Me.ViewJournalMenuItem, Me.ToolStripSeparator26, Me.VbisMenuItem, Me.VbicMenuItem, Me.MnuSepMap, Me.MnuVMap})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(62, 22)
        Me.ViewMenu.Text = "表示(&V)"
        '
        'ViewSortMenuItem
        '
        Me.ViewSortMenuItem.Image = CType(resources.GetObject("MnuVSrt.Image"), System.Drawing.Image)
        Me.ViewSortMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewSortMenuItem.Name = "ViewSortMenuItem"
        Me.ViewSortMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ViewSortMenuItem.Text = "並べ替え(&S)"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(210, 6)
        '
        'ViewRefreshMenuItem
        '
        Me.ViewRefreshMenuItem.Image = CType(resources.GetObject("MnuVRfl.Image"), System.Drawing.Image)
        Me.ViewRefreshMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewRefreshMenuItem.Name = "ViewRefreshMenuItem"
        Me.ViewRefreshMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ViewRefreshMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ViewRefreshMenuItem.Text = "最新の情報に更新(&R)"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(210, 6)
        '
        'ViewJournalMenuItem
        '
        Me.ViewJournalMenuItem.Image = CType(resources.GetObject("MnuVGrj.Image"), System.Drawing.Image)
        Me.ViewJournalMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ViewJournalMenuItem.Name = "ViewJournalMenuItem"
        Me.ViewJournalMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ViewJournalMenuItem.Text = "グループ情報表示(&G)"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(210, 6)
        '
        'VbisMenuItem
        '
        Me.VbisMenuItem.Image = CType(resources.GetObject("MnuVBis.Image"), System.Drawing.Image)
        Me.VbisMenuItem.Name = "VbisMenuItem"
        Me.VbisMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.VbisMenuItem.Text = "「基本入力」画像設定(&I)"
        '
        'VbicMenuItem
        '
        Me.VbicMenuItem.Image = CType(resources.GetObject("MnuVBic.Image"), System.Drawing.Image)
        Me.VbicMenuItem.Name = "VbicMenuItem"
        Me.VbicMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.VbicMenuItem.Text = "「基本入力」画像消去(&L)"
        '
        'MnuSepMap
        '
        Me.MnuSepMap.Name = "MnuSepMap"
        Me.MnuSepMap.Size = New System.Drawing.Size(210, 6)
        '
        'MnuVMap
        '
        Me.MnuVMap.Image = CType(resources.GetObject("MnuVMap.Image"), System.Drawing.Image)
        Me.MnuVMap.Name = "MnuVMap"
        Me.MnuVMap.Size = New System.Drawing.Size(213, 22)
        Me.MnuVMap.Text = "地図表示(&M)"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpTopicsMenuItem, Me.ToolStripSeparator42, Me.HelpWebsiteMenuItem, Me.HUpdMenuItem, Me.HQsuMenuItem, Me.ToolStripSeparator43, Me.HelpVersionMenuItem, Me.HelpAboutMenuItem, Me.ToolStripSeparator44, Me.HelpFolderMenuItem, Me.HExeMenuItem, Me.HelpNotifyMenuItem, Me.ToolStripSeparator8, Me.HCpcMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(75, 22)
        Me.HelpMenu.Text = "ヘルプ(&H)"
        '
        'HelpTopicsMenuItem
        '
        Me.HelpTopicsMenuItem.Image = CType(resources.GetObject("MnuHHlp.Image"), System.Drawing.Image)
        Me.HelpTopicsMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpTopicsMenuItem.Name = "HelpTopicsMenuItem"
        Me.HelpTopicsMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.HelpTopicsMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpTopicsMenuItem.Text = "『顧客番 5.0』ヘルプ(&H)"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(283, 6)
        '
        'HelpWebsiteMenuItem
        '
        Me.HelpWebsiteMenuItem.Image = CType(resources.GetObject("MnuHSit.Image"), System.Drawing.Image)
        Me.HelpWebsiteMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpWebsiteMenuItem.Name = "HelpWebsiteMenuItem"
        Me.HelpWebsiteMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpWebsiteMenuItem.Text = "エグザンプル社サイト表示(&S)"
        '
        'HUpdMenuItem
        '
        Me.HUpdMenuItem.Image = CType(resources.GetObject("MnuHUpd.Image"), System.Drawing.Image)
        Me.HUpdMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HUpdMenuItem.Name = "HUpdMenuItem"
        Me.HUpdMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HUpdMenuItem.Text = "修正版／最新版情報ページ表示(&U)"
        '
        'HQsuMenuItem
        '
        Me.HQsuMenuItem.Image = CType(resources.GetObject("MnuHQsu.Image"), System.Drawing.Image)
        Me.HQsuMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.HQsuMenuItem.Name = "HQsuMenuItem"
        Me.HQsuMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HQsuMenuItem.Text = "ユーザお問い合わせページ表示(&Q)"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(283, 6)
        '
        'HelpVersionMenuItem
        '
        Me.HelpVersionMenuItem.Image = CType(resources.GetObject("MnuHVer.Image"), System.Drawing.Image)
        Me.HelpVersionMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpVersionMenuItem.Name = "HelpVersionMenuItem"
        Me.HelpVersionMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpVersionMenuItem.Text = "バージョン情報(&V)"
        '
        'HelpAboutMenuItem
        '
        Me.HelpAboutMenuItem.Image = CType(resources.GetObject("MnuHApn.Image"), System.Drawing.Image)
        Me.HelpAboutMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpAboutMenuItem.Name = "HelpAboutMenuItem"
        Me.HelpAboutMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpAboutMenuItem.Text = "製品番号(&A)"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(283, 6)
        '
        'HelpFolderMenuItem
        '
        Me.HelpFolderMenuItem.Image = CType(resources.GetObject("MnuHFol.Image"), System.Drawing.Image)
        Me.HelpFolderMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpFolderMenuItem.Name = "HelpFolderMenuItem"
        Me.HelpFolderMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpFolderMenuItem.Text = "『顧客番』フォルダを開く(&F)"
        '
        'HExeMenuItem
        '
        Me.HExeMenuItem.Image = CType(resources.GetObject("MnuHExe.Image"), System.Drawing.Image)
        Me.HExeMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.HExeMenuItem.Name = "HExeMenuItem"
        Me.HExeMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HExeMenuItem.Text = "『顧客番』選択でフォルダを開く(&K)"
        '
        'HelpNotifyMenuItem
        '
        Me.HelpNotifyMenuItem.Image = CType(resources.GetObject("MnuHNtf.Image"), System.Drawing.Image)
        Me.HelpNotifyMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpNotifyMenuItem.Name = "HelpNotifyMenuItem"
        Me.HelpNotifyMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HelpNotifyMenuItem.Text = "ネットワークフォルダを開く(&N)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(283, 6)
        '
        'HCpcMenuItem
        '
        Me.HCpcMenuItem.Image = CType(resources.GetObject("MnuHCpc.Image"), System.Drawing.Image)
        Me.HCpcMenuItem.Name = "HCpcMenuItem"
        Me.HCpcMenuItem.Size = New System.Drawing.Size(286, 22)
        Me.HCpcMenuItem.Text = "データ容量表示(&D)"
        '
        'MenuStrip
        '
        Me.MenuStrip.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalysisMenu, Me.FileMenu, Me.EditMenu, Me.ViewMenu, Me.UtilityMenu, Me.DMenuItem, Me.MaintenanceMenu, Me.ReportMenu, Me.SettingsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip.Size = New System.Drawing.Size(912, 26)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'AnalysisMenu
        '
        Me.AnalysisMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalysisItemOne, Me.ToolStripSeparator9, Me.AnalysisItemTwo, Me.AnalysisItemThree, Me.ToolStripSeparator15, Me.MnuAEnd})
        Me.AnalysisMenu.Name = "AnalysisMenu"
        Me.AnalysisMenu.Size = New System.Drawing.Size(62, 22)
        Me.AnalysisMenu.Text = "画面(&A)"
        '
        'AnalysisItemOne
        '
        Me.AnalysisItemOne.Image = CType(resources.GetObject("MnuAAas.Image"), System.Drawing.Image)
        Me.AnalysisItemOne.Name = "AnalysisItemOne"
        Me.AnalysisItemOne.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.AnalysisItemOne.Size = New System.Drawing.Size(209, 22)
        Me.AnalysisItemOne.Text = "一覧選択(&S)"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(206, 6)
        '
        'AnalysisItemTwo
        '
        Me.AnalysisItemTwo.Image = CType(resources.GetObject("MnuAAab.Image"), System.Drawing.Image)
        Me.AnalysisItemTwo.Name = "AnalysisItemTwo"
        Me.AnalysisItemTwo.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.AnalysisItemTwo.Size = New System.Drawing.Size(209, 22)
        Me.AnalysisItemTwo.Text = "基本入力(&B)"
        '
        'AnalysisItemThree
        '
        Me.AnalysisItemThree.Image = CType(resources.GetObject("MnuAAah.Image"), System.Drawing.Image)
        Me.AnalysisItemThree.Name = "AnalysisItemThree"
        Me.AnalysisItemThree.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.AnalysisItemThree.Size = New System.Drawing.Size(209, 22)
        Me.AnalysisItemThree.Text = "履歴入力(&H)"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(206, 6)
        '
        'MnuAEnd
        '
        Me.MnuAEnd.Image = CType(resources.GetObject("MnuAEnd.Image"), System.Drawing.Image)
        Me.MnuAEnd.Name = "MnuAEnd"
        Me.MnuAEnd.Size = New System.Drawing.Size(209, 22)
        Me.MnuAEnd.Text = "終了(&X)"
        '
        'UtilityMenu
        '
        Me.UtilityMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchUpdateMenuItem, Me.SearchFilterUpdateMenuItem, Me.BillingSeparator, Me.ToolsMscMenuItem, Me.ToolsMsrMenuItem, Me.ToolsMseMenuItem, Me.NumberSeparator, Me.UOboMenuItem, Me.UXpdMenuItem, Me.UImgMenuItem, Me.MnuSepZip, Me.ExportUpdatesMenuItem, Me.ExportSettingsMenuItem, Me.FirstFileSeparator, Me.SendMailMenuItem, Me.BrowseFilesMenuItem})
        Me.UtilityMenu.Name = "UtilityMenu"
        Me.UtilityMenu.Size = New System.Drawing.Size(63, 22)
        Me.UtilityMenu.Text = "機能(&U)"
        '
        'SearchUpdateMenuItem
        '
        Me.SearchUpdateMenuItem.Image = CType(resources.GetObject("MnuUSch.Image"), System.Drawing.Image)
        Me.SearchUpdateMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.SearchUpdateMenuItem.Name = "SearchUpdateMenuItem"
        Me.SearchUpdateMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.SearchUpdateMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.SearchUpdateMenuItem.Text = "条件検索(&S)"
        '
        'SearchFilterUpdateMenuItem
        '
        Me.SearchFilterUpdateMenuItem.Image = CType(resources.GetObject("MnuUScf.Image"), System.Drawing.Image)
        Me.SearchFilterUpdateMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.SearchFilterUpdateMenuItem.Name = "SearchFilterUpdateMenuItem"
        Me.SearchFilterUpdateMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.SearchFilterUpdateMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.SearchFilterUpdateMenuItem.Text = "条件抽出(&F)"
        '
        'BillingSeparator
        '
        Me.BillingSeparator.Name = "BillingSeparator"
        Me.BillingSeparator.Size = New System.Drawing.Size(258, 6)
        '
        'ToolsMscMenuItem
        '
        Me.ToolsMscMenuItem.Image = CType(resources.GetObject("MnuUMsc.Image"), System.Drawing.Image)
        Me.ToolsMscMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolsMscMenuItem.Name = "ToolsMscMenuItem"
        Me.ToolsMscMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.ToolsMscMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ToolsMscMenuItem.Text = "マスタ呼出(&C)"
        '
        'ToolsMsrMenuItem
        '
        Me.ToolsMsrMenuItem.Image = CType(resources.GetObject("MnuUMsr.Image"), System.Drawing.Image)
        Me.ToolsMsrMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolsMsrMenuItem.Name = "ToolsMsrMenuItem"
        Me.ToolsMsrMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ToolsMsrMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ToolsMsrMenuItem.Text = "マスタ登録(&R)"
        '
        'ToolsMseMenuItem
        '
        Me.ToolsMseMenuItem.Image = CType(resources.GetObject("MnuUMse.Image"), System.Drawing.Image)
        Me.ToolsMseMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolsMseMenuItem.Name = "ToolsMseMenuItem"
        Me.ToolsMseMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.ToolsMseMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ToolsMseMenuItem.Text = "マスタ編集(&E)"
        '
        'NumberSeparator
        '
        Me.NumberSeparator.Name = "NumberSeparator"
        Me.NumberSeparator.Size = New System.Drawing.Size(258, 6)
        '
        'UOboMenuItem
        '
        Me.UOboMenuItem.Image = CType(resources.GetObject("MnuUObo.Image"), System.Drawing.Image)
        Me.UOboMenuItem.Name = "UOboMenuItem"
        Me.UOboMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UOboMenuItem.Text = "覚書入力(&O)"
        '
        'UXpdMenuItem
        '
        Me.UXpdMenuItem.Image = CType(resources.GetObject("MnuUXpd.Image"), System.Drawing.Image)
        Me.UXpdMenuItem.Name = "UXpdMenuItem"
        Me.UXpdMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UXpdMenuItem.Text = "拡張入力(&D)"
        '
        'UImgMenuItem
        '
        Me.UImgMenuItem.Image = CType(resources.GetObject("MnuUImg.Image"), System.Drawing.Image)
        Me.UImgMenuItem.Name = "UImgMenuItem"
        Me.UImgMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.UImgMenuItem.Text = "画像管理(&I)"
        '
        'MnuSepZip
        '
        Me.MnuSepZip.Name = "MnuSepZip"
        Me.MnuSepZip.Size = New System.Drawing.Size(258, 6)
        '
        'ExportUpdatesMenuItem
        '
        Me.ExportUpdatesMenuItem.Image = CType(resources.GetObject("MnuUZpa.Image"), System.Drawing.Image)
        Me.ExportUpdatesMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ExportUpdatesMenuItem.Name = "ExportUpdatesMenuItem"
        Me.ExportUpdatesMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.ExportUpdatesMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ExportUpdatesMenuItem.Text = "郵便番号→住所変換(&Z)"
        '
        'ExportSettingsMenuItem
        '
        Me.ExportSettingsMenuItem.Image = CType(resources.GetObject("MnuUZpz.Image"), System.Drawing.Image)
        Me.ExportSettingsMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ExportSettingsMenuItem.Name = "ExportSettingsMenuItem"
        Me.ExportSettingsMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.ExportSettingsMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.ExportSettingsMenuItem.Text = "住所→郵便番号変換(&A)"
        '
        'FirstFileSeparator
        '
        Me.FirstFileSeparator.Name = "FirstFileSeparator"
        Me.FirstFileSeparator.Size = New System.Drawing.Size(258, 6)
        '
        'SendMailMenuItem
        '
        Me.SendMailMenuItem.Image = CType(resources.GetObject("MnuUMal.Image"), System.Drawing.Image)
        Me.SendMailMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.SendMailMenuItem.Name = "SendMailMenuItem"
        Me.SendMailMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.SendMailMenuItem.Text = "メーラ起動(&L)"
        '
        'BrowseFilesMenuItem
        '
        Me.BrowseFilesMenuItem.Image = CType(resources.GetObject("MnuUBrw.Image"), System.Drawing.Image)
        Me.BrowseFilesMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.BrowseFilesMenuItem.Name = "BrowseFilesMenuItem"
        Me.BrowseFilesMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.BrowseFilesMenuItem.Text = "ブラウザ起動(&B)"
        '
        'DMenuItem
        '
        Me.DMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DChangeMenuItem, Me.DSccMenuItem, Me.SkdSeparator, Me.DSkdMenuItem, Me.IpfSeparator, Me.DIpfMenuItem, Me.DIpgMenuItem, Me.IpmSeparator, Me.DIpmMenuItem, Me.BcfSeparator, Me.DBcfMenuItem, Me.MnuSepPdf, Me.DPdfMenuItem, Me.BcdSeparator, Me.DBcdMenuItem, Me.MynSeparator, Me.DMynMenuItem})
        Me.DMenuItem.Name = "DMenuItem"
        Me.DMenuItem.Size = New System.Drawing.Size(63, 22)
        Me.DMenuItem.Text = "拡張(&D)"
        '
        'DChangeMenuItem
        '
        Me.DChangeMenuItem.Image = CType(resources.GetObject("MnuDChg.Image"), System.Drawing.Image)
        Me.DChangeMenuItem.Name = "DChangeMenuItem"
        Me.DChangeMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DChangeMenuItem.Text = "一覧変更(&C)"
        '
        'DSccMenuItem
        '
        Me.DSccMenuItem.Image = CType(resources.GetObject("MnuDScc.Image"), System.Drawing.Image)
        Me.DSccMenuItem.Name = "DSccMenuItem"
        Me.DSccMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DSccMenuItem.Text = "条件抽出一覧変更(&G)"
        '
        'SkdSeparator
        '
        Me.SkdSeparator.Name = "SkdSeparator"
        Me.SkdSeparator.Size = New System.Drawing.Size(223, 6)
        '
        'DSkdMenuItem
        '
        Me.DSkdMenuItem.Image = CType(resources.GetObject("MnuDSkd.Image"), System.Drawing.Image)
        Me.DSkdMenuItem.Name = "DSkdMenuItem"
        Me.DSkdMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DSkdMenuItem.Text = "事前お知らせ(&K)"
        '
        'IpfSeparator
        '
        Me.IpfSeparator.Name = "IpfSeparator"
        Me.IpfSeparator.Size = New System.Drawing.Size(223, 6)
        '
        'DIpfMenuItem
        '
        Me.DIpfMenuItem.Image = CType(resources.GetObject("MnuDIpf.Image"), System.Drawing.Image)
        Me.DIpfMenuItem.Name = "DIpfMenuItem"
        Me.DIpfMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DIpfMenuItem.Text = "一発検索(&I)"
        '
        'DIpgMenuItem
        '
        Me.DIpgMenuItem.Image = CType(resources.GetObject("MnuDIpg.Image"), System.Drawing.Image)
        Me.DIpgMenuItem.Name = "DIpgMenuItem"
        Me.DIpgMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.DIpgMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DIpgMenuItem.Text = "次を一発検索(&N)"
        '
        'IpmSeparator
        '
        Me.IpmSeparator.Name = "IpmSeparator"
        Me.IpmSeparator.Size = New System.Drawing.Size(223, 6)
        '
        'DIpmMenuItem
        '
        Me.DIpmMenuItem.Image = CType(resources.GetObject("MnuDIpm.Image"), System.Drawing.Image)
        Me.DIpmMenuItem.Name = "DIpmMenuItem"
        Me.DIpmMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DIpmMenuItem.Text = "一発メール(&M)"
        '
        'BcfSeparator
        '
        Me.BcfSeparator.Name = "BcfSeparator"
        Me.BcfSeparator.Size = New System.Drawing.Size(223, 6)
        '
        'DBcfMenuItem
        '
        Me.DBcfMenuItem.Image = CType(resources.GetObject("MnuDBcf.Image"), System.Drawing.Image)
        Me.DBcfMenuItem.Name = "DBcfMenuItem"
        Me.DBcfMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DBcfMenuItem.Text = "バーコード照合(&F)"
        '
        'MnuSepPdf
        '
        Me.MnuSepPdf.Name = "MnuSepPdf"
        Me.MnuSepPdf.Size = New System.Drawing.Size(223, 6)
        '
        'DPdfMenuItem
        '
        Me.DPdfMenuItem.Image = CType(resources.GetObject("MnuDPdf.Image"), System.Drawing.Image)
        Me.DPdfMenuItem.Name = "DPdfMenuItem"
        Me.DPdfMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DPdfMenuItem.Text = "ＰＤＦ管理(&P)"
        '
        'BcdSeparator
        '
        Me.BcdSeparator.Name = "BcdSeparator"
        Me.BcdSeparator.Size = New System.Drawing.Size(223, 6)
        '
        'DBcdMenuItem
        '
        Me.DBcdMenuItem.Image = CType(resources.GetObject("MnuDBcd.Image"), System.Drawing.Image)
        Me.DBcdMenuItem.Name = "DBcdMenuItem"
        Me.DBcdMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DBcdMenuItem.Text = "バーコード管理(&B)"
        '
        'MynSeparator
        '
        Me.MynSeparator.Name = "MynSeparator"
        Me.MynSeparator.Size = New System.Drawing.Size(223, 6)
        '
        'DMynMenuItem
        '
        Me.DMynMenuItem.Image = CType(resources.GetObject("MnuDMyn.Image"), System.Drawing.Image)
        Me.DMynMenuItem.Name = "DMynMenuItem"
        Me.DMynMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.DMynMenuItem.Text = "マイナンバー管理(&Y)"
        '
        'MaintenanceMenu
        '
        Me.MaintenanceMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstPageMenuItem, Me.JumpToPageMenuItem, Me.PreviousPageMenuItem, Me.ToolStripSeparator32, Me.NextPageMenuItem, Me.JumpToAnchorMenuItem, Me.LastPageMenuItem, Me.SearchSeparator, Me.SearchCurrentMenuItem, Me.SearchUpMenuItem})
        Me.MaintenanceMenu.Name = "MaintenanceMenu"
        Me.MaintenanceMenu.Size = New System.Drawing.Size(64, 22)
        Me.MaintenanceMenu.Text = "移動(&M)"
        '
        'FirstPageMenuItem
        '
        Me.FirstPageMenuItem.Image = CType(resources.GetObject("MnuMFst.Image"), System.Drawing.Image)
        Me.FirstPageMenuItem.Name = "FirstPageMenuItem"
        Me.FirstPageMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.FirstPageMenuItem.Text = "最初の顧客に移動(&F)"
        '
        'JumpToPageMenuItem
        '
        Me.JumpToPageMenuItem.Image = CType(resources.GetObject("MnuMJpb.Image"), System.Drawing.Image)
        Me.JumpToPageMenuItem.Name = "JumpToPageMenuItem"
        Me.JumpToPageMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.JumpToPageMenuItem.Text = "前の顧客にジャンプ移動(&B)"
        '
        'PreviousPageMenuItem
        '
        Me.PreviousPageMenuItem.Image = CType(resources.GetObject("MnuMPre.Image"), System.Drawing.Image)
        Me.PreviousPageMenuItem.Name = "PreviousPageMenuItem"
        Me.PreviousPageMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.PreviousPageMenuItem.Text = "前の顧客に移動(&P)"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(285, 6)
        '
        'NextPageMenuItem
        '
        Me.NextPageMenuItem.Image = CType(resources.GetObject("MnuMNxt.Image"), System.Drawing.Image)
        Me.NextPageMenuItem.Name = "NextPageMenuItem"
        Me.NextPageMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.NextPageMenuItem.Text = "後の顧客に移動(&N)"
        '
        'JumpToAnchorMenuItem
        '
        Me.JumpToAnchorMenuItem.Image = CType(resources.GetObject("MnuMJpa.Image"), System.Drawing.Image)
        Me.JumpToAnchorMenuItem.Name = "JumpToAnchorMenuItem"
        Me.JumpToAnchorMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.JumpToAnchorMenuItem.Text = "後の顧客にジャンプ移動(&A)"
        '
        'LastPageMenuItem
        '
        Me.LastPageMenuItem.Image = CType(resources.GetObject("MnuMLas.Image"), System.Drawing.Image)
        Me.LastPageMenuItem.Name = "LastPageMenuItem"
        Me.LastPageMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.LastPageMenuItem.Text = "最後の顧客に移動(&L)"
        '
        'SearchSeparator
        '
        Me.SearchSeparator.Name = "SearchSeparator"
        Me.SearchSeparator.Size = New System.Drawing.Size(285, 6)
        '
        'SearchCurrentMenuItem
        '
        Me.SearchCurrentMenuItem.Image = CType(resources.GetObject("MnuMScm.Image"), System.Drawing.Image)
        Me.SearchCurrentMenuItem.Name = "SearchCurrentMenuItem"
        Me.SearchCurrentMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.SearchCurrentMenuItem.Text = "前の条件検索に合致した顧客に移動(&M)"
        '
        'SearchUpMenuItem
        '
        Me.SearchUpMenuItem.Image = CType(resources.GetObject("MnuMScu.Image"), System.Drawing.Image)
        Me.SearchUpMenuItem.Name = "SearchUpMenuItem"
        Me.SearchUpMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.SearchUpMenuItem.Text = "後の条件検索に合致した顧客に移動(&U)"
        '
        'ReportMenu
        '
        Me.ReportMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecentInsertMenuItem, Me.ToolStripSeparator11, Me.RRctMenuItem, Me.RRcpMenuItem, Me.RRpsMenuItem, Me.RecentDeleteMenuItem, Me.ToolStripSeparator12, Me.RecentUpdateMenuItem, Me.RecentDownloadMenuItem, Me.ToolStripSeparator27, Me.RecentListMenuItem})
        Me.ReportMenu.Name = "ReportMenu"
        Me.ReportMenu.Size = New System.Drawing.Size(62, 22)
        Me.ReportMenu.Text = "履歴(&R)"
        '
        'RecentInsertMenuItem
        '
        Me.RecentInsertMenuItem.Image = CType(resources.GetObject("MnuRRin.Image"), System.Drawing.Image)
        Me.RecentInsertMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RecentInsertMenuItem.Name = "RecentInsertMenuItem"
        Me.RecentInsertMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RecentInsertMenuItem.Text = "履歴行の前に行挿入(&I)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(234, 6)
        '
        'RRctMenuItem
        '
        Me.RRctMenuItem.Image = CType(resources.GetObject("MnuRRct.Image"), System.Drawing.Image)
        Me.RRctMenuItem.Name = "RRctMenuItem"
        Me.RRctMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RRctMenuItem.Text = "履歴行を切り取り(&T)"
        '
        'RRcpMenuItem
        '
        Me.RRcpMenuItem.Image = CType(resources.GetObject("MnuRRcp.Image"), System.Drawing.Image)
        Me.RRcpMenuItem.Name = "RRcpMenuItem"
        Me.RRcpMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RRcpMenuItem.Text = "履歴行をコピー(&C)"
        '
        'RRpsMenuItem
        '
        Me.RRpsMenuItem.Image = CType(resources.GetObject("MnuRRps.Image"), System.Drawing.Image)
        Me.RRpsMenuItem.Name = "RRpsMenuItem"
        Me.RRpsMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RRpsMenuItem.Text = "履歴行を貼り付け(&P)"
        '
        'RecentDeleteMenuItem
        '
        Me.RecentDeleteMenuItem.Image = CType(resources.GetObject("MnuRRdl.Image"), System.Drawing.Image)
        Me.RecentDeleteMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RecentDeleteMenuItem.Name = "RecentDeleteMenuItem"
        Me.RecentDeleteMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RecentDeleteMenuItem.Text = "履歴行を削除(&D)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(234, 6)
        '
        'RecentUpdateMenuItem
        '
        Me.RecentUpdateMenuItem.Image = CType(resources.GetObject("MnuRRup.Image"), System.Drawing.Image)
        Me.RecentUpdateMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RecentUpdateMenuItem.Name = "RecentUpdateMenuItem"
        Me.RecentUpdateMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RecentUpdateMenuItem.Text = "履歴行を上に移動(&U)"
        '
        'RecentDownloadMenuItem
        '
        Me.RecentDownloadMenuItem.Image = CType(resources.GetObject("MnuRRdn.Image"), System.Drawing.Image)
        Me.RecentDownloadMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RecentDownloadMenuItem.Name = "RecentDownloadMenuItem"
        Me.RecentDownloadMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RecentDownloadMenuItem.Text = "履歴行を下に移動(&W)"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(234, 6)
        '
        'RecentListMenuItem
        '
        Me.RecentListMenuItem.Image = CType(resources.GetObject("MnuRRls.Image"), System.Drawing.Image)
        Me.RecentListMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.RecentListMenuItem.Name = "RecentListMenuItem"
        Me.RecentListMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.RecentListMenuItem.Text = "最後の履歴行の次行に移動(&L)"
        '
        'SettingsMenu
        '
        Me.SettingsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsInitMenuItem, Me.ToolStripSeparator36, Me.SettingsHeaderMenuItem, Me.SHdmMenuItem, Me.ToolStripSeparator40, Me.SettingsPrintMenuItem, Me.ToolStripSeparator2, Me.SImaMenuItem, Me.PasswordSeparator, Me.PasswordMenuItem, Me.SPwgMenuItem, Me.UnclassifiedSeparator, Me.UnclassifiedMenuItem})
        Me.SettingsMenu.Name = "SettingsMenu"
        Me.SettingsMenu.Size = New System.Drawing.Size(62, 22)
        Me.SettingsMenu.Text = "設定(&S)"
        '
        'SettingsInitMenuItem
        '
        Me.SettingsInitMenuItem.Image = CType(resources.GetObject("MnuSIni.Image"), System.Drawing.Image)
        Me.SettingsInitMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsInitMenuItem.Name = "SettingsInitMenuItem"
        Me.SettingsInitMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SettingsInitMenuItem.Text = "初期値設定(&I)"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(224, 6)
        '
        'SettingsHeaderMenuItem
        '
        Me.SettingsHeaderMenuItem.Image = CType(resources.GetObject("MnuSHed.Image"), System.Drawing.Image)
        Me.SettingsHeaderMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsHeaderMenuItem.Name = "SettingsHeaderMenuItem"
        Me.SettingsHeaderMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SettingsHeaderMenuItem.Text = "項目設定(&H)"
        '
        'SHdmMenuItem
        '
        Me.SHdmMenuItem.Image = CType(resources.GetObject("MnuSHdm.Image"), System.Drawing.Image)
        Me.SHdmMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.SHdmMenuItem.Name = "SHdmMenuItem"
        Me.SHdmMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SHdmMenuItem.Text = "項目移動(&M)"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(224, 6)
        '
        'SettingsPrintMenuItem
        '
        Me.SettingsPrintMenuItem.Image = CType(resources.GetObject("MnuSPrs.Image"), System.Drawing.Image)
        Me.SettingsPrintMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SettingsPrintMenuItem.Name = "SettingsPrintMenuItem"
        Me.SettingsPrintMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SettingsPrintMenuItem.Text = "印刷値設定(&P)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(224, 6)
        '
        'SImaMenuItem
        '
        Me.SImaMenuItem.Image = CType(resources.GetObject("MnuSIma.Image"), System.Drawing.Image)
        Me.SImaMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SImaMenuItem.Name = "SImaMenuItem"
        Me.SImaMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SImaMenuItem.Text = "画像等整理(&A)"
        '
        'PasswordSeparator
        '
        Me.PasswordSeparator.Name = "PasswordSeparator"
        Me.PasswordSeparator.Size = New System.Drawing.Size(224, 6)
        '
        'PasswordMenuItem
        '
        Me.PasswordMenuItem.Image = CType(resources.GetObject("MnuSPwd.Image"), System.Drawing.Image)
        Me.PasswordMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasswordMenuItem.Name = "PasswordMenuItem"
        Me.PasswordMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PasswordMenuItem.Text = "稼動パスワード設定(&W)"
        '
        'SPwgMenuItem
        '
        Me.SPwgMenuItem.Image = CType(resources.GetObject("MnuSPwg.Image"), System.Drawing.Image)
        Me.SPwgMenuItem.Name = "SPwgMenuItem"
        Me.SPwgMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SPwgMenuItem.Text = "グループパスワード設定(&G)"
        '
        'UnclassifiedSeparator
        '
        Me.UnclassifiedSeparator.Name = "UnclassifiedSeparator"
        Me.UnclassifiedSeparator.Size = New System.Drawing.Size(224, 6)
        '
        'UnclassifiedMenuItem
        '
        Me.UnclassifiedMenuItem.Image = CType(resources.GetObject("MnuSUcl.Image"), System.Drawing.Image)
        Me.UnclassifiedMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnclassifiedMenuItem.Name = "UnclassifiedMenuItem"
        Me.UnclassifiedMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.UnclassifiedMenuItem.Text = "排他警告全クリア(&C)"
        '
        'PnlTop1
        '
        Me.PnlTop1.Controls.Add(Me.XpnTop1)
        Me.PnlTop1.Controls.Add(Me.MainToolbar)
        Me.PnlTop1.Controls.Add(Me.MainToolStrip)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PnlTop1.Location = New System.Drawing.Point(0, 26)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(912, 163)
        Me.PnlTop1.TabIndex = 9
        '
        'XpnTop1
        '
        Me.XpnTop1.Controls.Add(Me.MynPanel)
        Me.XpnTop1.Controls.Add(Me.CheckPanel)
        Me.XpnTop1.Controls.Add(Me.XtaNav1)
        Me.XpnTop1.Controls.Add(Me.GroupPicture)
        Me.XpnTop1.Controls.Add(Me.GroupLabel)
        Me.XpnTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.XpnTop1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XpnTop1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Pyramid, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.XpnTop1.Location = New System.Drawing.Point(0, 86)
        Me.XpnTop1.Name = "XpnTop1"
        Me.XpnTop1.Size = New System.Drawing.Size(912, 50)
        Me.XpnTop1.TabIndex = 5
        '
        'MynPanel
        '
        Me.MynPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MynPanel.BackColor = System.Drawing.Color.GreenYellow
        Me.MynPanel.Controls.Add(Me.MynButton)
        Me.MynPanel.Location = New System.Drawing.Point(352, 16)
        Me.MynPanel.Name = "MynPanel"
        Me.MynPanel.Size = New System.Drawing.Size(96, 48)
        Me.MynPanel.TabIndex = 6
        Me.MynPanel.Visible = False
        '
        'MynButton
        '
        Me.MynButton.Enabled = False
        Me.MynButton.Image = CType(resources.GetObject("BtnMyn1.Image"), System.Drawing.Image)
        Me.MynButton.Location = New System.Drawing.Point(4, 4)
        Me.MynButton.Name = "MynButton"
        Me.MynButton.Size = New System.Drawing.Size(88, 40)
        Me.MynButton.TabIndex = 1
        Me.MynButton.UseVisualStyleBackColor = True
        '
        'CheckPanel
        '
        Me.CheckPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckPanel.BackColor = System.Drawing.Color.Transparent
        Me.CheckPanel.Controls.Add(Me.DeleteHeaderCheckBox)
        Me.CheckPanel.Controls.Add(Me.DeleteSheetCheckBox)
        Me.CheckPanel.Location = New System.Drawing.Point(792, 4)
        Me.CheckPanel.Name = "CheckPanel"
        Me.CheckPanel.Size = New System.Drawing.Size(120, 40)
        Me.CheckPanel.TabIndex = 5
        '
        'DeleteHeaderCheckBox
        '
        Me.DeleteHeaderCheckBox.AutoSize = True
        Me.DeleteHeaderCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DeleteHeaderCheckBox.ForeColor = System.Drawing.Color.White
        Me.DeleteHeaderCheckBox.Location = New System.Drawing.Point(2, 20)
        Me.DeleteHeaderCheckBox.Name = "DeleteHeaderCheckBox"
        Me.DeleteHeaderCheckBox.Size = New System.Drawing.Size(108, 16)
        Me.DeleteHeaderCheckBox.TabIndex = 1
        Me.DeleteHeaderCheckBox.TabStop = False
        Me.DeleteHeaderCheckBox.Text = "履歴行削除確認"
        Me.DeleteHeaderCheckBox.UseVisualStyleBackColor = True
        '
        'DeleteSheetCheckBox
        '
        Me.DeleteSheetCheckBox.AutoSize = True
        Me.DeleteSheetCheckBox.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DeleteSheetCheckBox.ForeColor = System.Drawing.Color.White
        Me.DeleteSheetCheckBox.Location = New System.Drawing.Point(2, 2)
        Me.DeleteSheetCheckBox.Name = "DeleteSheetCheckBox"
        Me.DeleteSheetCheckBox.Size = New System.Drawing.Size(96, 16)
        Me.DeleteSheetCheckBox.TabIndex = 0
        Me.DeleteSheetCheckBox.TabStop = False
        Me.DeleteSheetCheckBox.Text = "顧客削除確認"
        Me.DeleteSheetCheckBox.UseVisualStyleBackColor = True
        '
        'XtaNav1
        '
        Me.XtaNav1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtaNav1.Data = CType(resources.GetObject("XtaNav1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaNav1.Location = New System.Drawing.Point(456, 8)
        Me.XtaNav1.Name = "XtaNav1"
        Me.XtaNav1.Size = New System.Drawing.Size(320, 32)
        Me.XtaNav1.TabIndex = 4
        Me.XtaNav1.TabStop = False
        '
        'GroupPicture
        '
        Me.GroupPicture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupPicture.Image = CType(resources.GetObject("PicGrp1.Image"), System.Drawing.Image)
        Me.GroupPicture.Location = New System.Drawing.Point(8, 8)
        Me.GroupPicture.Name = "GroupPicture"
        Me.GroupPicture.Size = New System.Drawing.Size(32, 32)
        Me.GroupPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.GroupPicture.TabIndex = 3
        Me.GroupPicture.TabStop = False
        '
        'GroupLabel
        '
        Me.GroupLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupLabel.BackColor = System.Drawing.Color.Transparent
        Me.GroupLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupLabel.ForeColor = System.Drawing.Color.White
        Me.GroupLabel.Location = New System.Drawing.Point(40, 8)
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Size = New System.Drawing.Size(400, 32)
        Me.GroupLabel.TabIndex = 1
        Me.GroupLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MainToolbar
        '
        Me.MainToolbar.AutoSize = False
        Me.MainToolbar.BackColor = System.Drawing.Color.MintCream
        Me.MainToolbar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchToolButton, Me.SearchFilterToolButton, Me.ChangeSeparator, Me.ToolChangeButton, Me.ToolSaveCopyButton, Me.ScheduleSeparator, Me.ToolSkipButton, Me.ToolbarIpfSeparator, Me.ToolbarIpfButton, Me.ToolbarIpgButton, Me.ToolbarIpmSeparator, Me.ToolbarIpmButton, Me.ToolbarBcfSeparator, Me.ToolbarBcfButton, Me.ToolStripSeparator25, Me.ToolRowInsertButton, Me.ToolbarRctButton, Me.ToolbarRcpButton, Me.ToolbarRpsButton, Me.ToolRowDeleteButton, Me.ToolRowUpButton, Me.DownloadToolButton, Me.ListToolButton, Me.ToolStripSeparator13, Me.InitToolButton, Me.HeaderToolButton, Me.PrintToolButton, Me.ToolStripSeparator17})
        Me.MainToolbar.Location = New System.Drawing.Point(0, 43)
        Me.MainToolbar.Name = "MainToolbar"
        Me.MainToolbar.Padding = New System.Windows.Forms.Padding(0)
        Me.MainToolbar.Size = New System.Drawing.Size(912, 43)
        Me.MainToolbar.TabIndex = 4
        '
        'SearchToolButton
        '
        Me.SearchToolButton.Image = CType(resources.GetObject("TolSch.Image"), System.Drawing.Image)
        Me.SearchToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SearchToolButton.Name = "SearchToolButton"
        Me.SearchToolButton.Size = New System.Drawing.Size(36, 40)
        Me.SearchToolButton.Text = "条件"
        Me.SearchToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SearchToolButton.ToolTipText = "条件検索"
        '
        'SearchFilterToolButton
        '
        Me.SearchFilterToolButton.Image = CType(resources.GetObject("TolScf.Image"), System.Drawing.Image)
        Me.SearchFilterToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SearchFilterToolButton.Name = "SearchFilterToolButton"
        Me.SearchFilterToolButton.Size = New System.Drawing.Size(36, 40)
        Me.SearchFilterToolButton.Text = "抽出"
        Me.SearchFilterToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SearchFilterToolButton.ToolTipText = "条件抽出"
        '
        'ChangeSeparator
        '
        Me.ChangeSeparator.Name = "ChangeSeparator"
        Me.ChangeSeparator.Size = New System.Drawing.Size(6, 43)
        '
        'ToolChangeButton
        '
        Me.ToolChangeButton.Image = CType(resources.GetObject("TolChg.Image"), System.Drawing.Image)
        Me.ToolChangeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolChangeButton.Name = "ToolChangeButton"
        Me.ToolChangeButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolChangeButton.Text = "変更"
        Me.ToolChangeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolChangeButton.ToolTipText = "一覧変更"
        '
        'ToolSaveCopyButton
        '
        Me.ToolSaveCopyButton.Image = CType(resources.GetObject("TolScc.Image"), System.Drawing.Image)
        Me.ToolSaveCopyButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolSaveCopyButton.Name = "ToolSaveCopyButton"
        Me.ToolSaveCopyButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolSaveCopyButton.Text = "抽変"
        Me.ToolSaveCopyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolSaveCopyButton.ToolTipText = "条件抽出一覧変更"
        '
        'ScheduleSeparator
        '
        Me.ScheduleSeparator.Name = "ScheduleSeparator"
        Me.ScheduleSeparator.Size = New System.Drawing.Size(6, 43)
        '
        'ToolSkipButton
        '
        Me.ToolSkipButton.Image = CType(resources.GetObject("TolSkd.Image"), System.Drawing.Image)
        Me.ToolSkipButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolSkipButton.Name = "ToolSkipButton"
        Me.ToolSkipButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolSkipButton.Text = "事前"
        Me.ToolSkipButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolSkipButton.ToolTipText = "事前お知らせ"
        '
        'ToolbarIpfSeparator
        '
        Me.ToolbarIpfSeparator.Name = "ToolbarIpfSeparator"
        Me.ToolbarIpfSeparator.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarIpfButton
        '
        Me.ToolbarIpfButton.Image = CType(resources.GetObject("TolIpf.Image"), System.Drawing.Image)
        Me.ToolbarIpfButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarIpfButton.Name = "ToolbarIpfButton"
        Me.ToolbarIpfButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarIpfButton.Text = "発検"
        Me.ToolbarIpfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarIpfButton.ToolTipText = "一発検索"
        '
        'ToolbarIpgButton
        '
        Me.ToolbarIpgButton.Image = CType(resources.GetObject("TolIpg.Image"), System.Drawing.Image)
        Me.ToolbarIpgButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarIpgButton.Name = "ToolbarIpgButton"
        Me.ToolbarIpgButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarIpgButton.Text = "発次"
        Me.ToolbarIpgButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolbarIpmSeparator
        '
        Me.ToolbarIpmSeparator.Name = "ToolbarIpmSeparator"
        Me.ToolbarIpmSeparator.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarIpmButton
        '
        Me.ToolbarIpmButton.Image = CType(resources.GetObject("TolIpm.Image"), System.Drawing.Image)
        Me.ToolbarIpmButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarIpmButton.Name = "ToolbarIpmButton"
        Me.ToolbarIpmButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarIpmButton.Text = "発メ"
        Me.ToolbarIpmButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarIpmButton.ToolTipText = "一発メール"
        '
        'ToolbarBcfSeparator
        '
        Me.ToolbarBcfSeparator.Name = "ToolbarBcfSeparator"
        Me.ToolbarBcfSeparator.Size = New System.Drawing.Size(6, 43)
        '
        'ToolbarBcfButton
        '
        Me.ToolbarBcfButton.Image = CType(resources.GetObject("TolBcf.Image"), System.Drawing.Image)
        Me.ToolbarBcfButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarBcfButton.Name = "ToolbarBcfButton"
        Me.ToolbarBcfButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarBcfButton.Text = "バ照"
        Me.ToolbarBcfButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarBcfButton.ToolTipText = "バーコード照合"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 43)
        '
        'ToolRowInsertButton
        '
        Me.ToolRowInsertButton.Image = CType(resources.GetObject("TolRin.Image"), System.Drawing.Image)
        Me.ToolRowInsertButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolRowInsertButton.Name = "ToolRowInsertButton"
        Me.ToolRowInsertButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolRowInsertButton.Text = "行挿"
        Me.ToolRowInsertButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolRowInsertButton.ToolTipText = "履歴行の前に行挿入"
        '
        'ToolbarRctButton
        '
        Me.ToolbarRctButton.Image = CType(resources.GetObject("TolRct.Image"), System.Drawing.Image)
        Me.ToolbarRctButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRctButton.Name = "ToolbarRctButton"
        Me.ToolbarRctButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRctButton.Text = "行切"
        Me.ToolbarRctButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRctButton.ToolTipText = "履歴行を切り取り"
        '
        'ToolbarRcpButton
        '
        Me.ToolbarRcpButton.Image = CType(resources.GetObject("TolRcp.Image"), System.Drawing.Image)
        Me.ToolbarRcpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRcpButton.Name = "ToolbarRcpButton"
        Me.ToolbarRcpButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRcpButton.Text = "行複"
        Me.ToolbarRcpButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRcpButton.ToolTipText = "履歴行をコピー"
        '
        'ToolbarRpsButton
        '
        Me.ToolbarRpsButton.Image = CType(resources.GetObject("TolRps.Image"), System.Drawing.Image)
        Me.ToolbarRpsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarRpsButton.Name = "ToolbarRpsButton"
        Me.ToolbarRpsButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolbarRpsButton.Text = "行貼"
        Me.ToolbarRpsButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolbarRpsButton.ToolTipText = "履歴行を貼り付け"
        '
        'ToolRowDeleteButton
        '
        Me.ToolRowDeleteButton.Image = CType(resources.GetObject("TolRdl.Image"), System.Drawing.Image)
        Me.ToolRowDeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolRowDeleteButton.Name = "ToolRowDeleteButton"
        Me.ToolRowDeleteButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolRowDeleteButton.Text = "行削"
        Me.ToolRowDeleteButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolRowDeleteButton.ToolTipText = "履歴行を削除"
        '
        'ToolRowUpButton
        '
        Me.ToolRowUpButton.Image = CType(resources.GetObject("TolRup.Image"), System.Drawing.Image)
        Me.ToolRowUpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolRowUpButton.Name = "ToolRowUpButton"
        Me.ToolRowUpButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolRowUpButton.Text = "行上"
        Me.ToolRowUpButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolRowUpButton.ToolTipText = "履歴行を上に移動"
        '
        'DownloadToolButton
        '
        Me.DownloadToolButton.Image = CType(resources.GetObject("TolRdn.Image"), System.Drawing.Image)
        Me.DownloadToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DownloadToolButton.Name = "DownloadToolButton"
        Me.DownloadToolButton.Size = New System.Drawing.Size(36, 40)
        Me.DownloadToolButton.Text = "行下"
        Me.DownloadToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DownloadToolButton.ToolTipText = "履歴行を下に移動"
        '
        'ListToolButton
        '
        Me.ListToolButton.Image = CType(resources.GetObject("TolRls.Image"), System.Drawing.Image)
        Me.ListToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ListToolButton.Name = "ListToolButton"
        Me.ListToolButton.Size = New System.Drawing.Size(36, 40)
        Me.ListToolButton.Text = "行後"
        Me.ListToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ListToolButton.ToolTipText = "最後の履歴行の次行に移動"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 43)
        '
        'InitToolButton
        '
        Me.InitToolButton.Image = CType(resources.GetObject("TolIni.Image"), System.Drawing.Image)
        Me.InitToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InitToolButton.Name = "InitToolButton"
        Me.InitToolButton.Size = New System.Drawing.Size(36, 40)
        Me.InitToolButton.Text = "初設"
        Me.InitToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.InitToolButton.ToolTipText = "初期値設定"
        '
        'HeaderToolButton
        '
        Me.HeaderToolButton.Image = CType(resources.GetObject("TolHed.Image"), System.Drawing.Image)
        Me.HeaderToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HeaderToolButton.Name = "HeaderToolButton"
        Me.HeaderToolButton.Size = New System.Drawing.Size(36, 40)
        Me.HeaderToolButton.Text = "項設"
        Me.HeaderToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HeaderToolButton.ToolTipText = "項目設定"
        '
        'PrintToolButton
        '
        Me.PrintToolButton.Image = CType(resources.GetObject("TolPrs.Image"), System.Drawing.Image)
        Me.PrintToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolButton.Name = "PrintToolButton"
        Me.PrintToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PrintToolButton.Text = "印設"
        Me.PrintToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintToolButton.ToolTipText = "印刷値設定"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 43)
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AutoSize = False
        Me.MainToolStrip.BackColor = System.Drawing.Color.MintCream
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolButton, Me.ToolStripSeparator01, Me.PrintToolButton2, Me.PrintPreviewToolButton, Me.TolPdf, Me.ToolStripSeparator02, Me.NewWindowToolButton, Me.ToolStripSeparator03, Me.FormatCopyToolButton, Me.MoveToolButton, Me.DeleteToolButton, Me.ToolStripSeparator04, Me.SplitFlexToolButton, Me.ToolStripSeparator05, Me.CutToolButton, Me.CopyToolButton, Me.PasteToolButton, Me.toolStripSeparator06, Me.FindToolButton, Me.FindNextToolButton, Me.ToolStripSeparator07, Me.GridToolButton, Me.ToolStripSeparator08, Me.ToolMscButton, Me.ToolMsrButton, Me.ToolMseButton, Me.ToolStripSeparator09})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.MainToolStrip.Size = New System.Drawing.Size(912, 43)
        Me.MainToolStrip.TabIndex = 1
        '
        'SaveToolButton
        '
        Me.SaveToolButton.Image = CType(resources.GetObject("TolSve.Image"), System.Drawing.Image)
        Me.SaveToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolButton.Name = "SaveToolButton"
        Me.SaveToolButton.Size = New System.Drawing.Size(36, 40)
        Me.SaveToolButton.Text = "保存"
        Me.SaveToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SaveToolButton.ToolTipText = "保存 (Ctrl+S)"
        '
        'ToolStripSeparator01
        '
        Me.ToolStripSeparator01.Name = "ToolStripSeparator01"
        Me.ToolStripSeparator01.Size = New System.Drawing.Size(6, 43)
        '
        'PrintToolButton2
        '
        Me.PrintToolButton2.Image = CType(resources.GetObject("TolPrt.Image"), System.Drawing.Image)
        Me.PrintToolButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolButton2.Name = "PrintToolButton2"
        Me.PrintToolButton2.Size = New System.Drawing.Size(36, 40)
        Me.PrintToolButton2.Text = "印刷"
        Me.PrintToolButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintToolButton2.ToolTipText = "印刷 (Ctrl+P)"
        '
        'PrintPreviewToolButton
        '
        Me.PrintPreviewToolButton.Image = CType(resources.GetObject("TolPrv.Image"), System.Drawing.Image)
        Me.PrintPreviewToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolButton.Name = "PrintPreviewToolButton"
        Me.PrintPreviewToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PrintPreviewToolButton.Text = "プレ"
        Me.PrintPreviewToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintPreviewToolButton.ToolTipText = "印刷プレビュ (Ctrl+Shift+P)"
        '
        'TolPdf
        '
        Me.TolPdf.Image = CType(resources.GetObject("TolPdf.Image"), System.Drawing.Image)
        Me.TolPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TolPdf.Name = "TolPdf"
        Me.TolPdf.Size = New System.Drawing.Size(35, 40)
        Me.TolPdf.Text = "PDF"
        Me.TolPdf.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.TolPdf.ToolTipText = "ＰＤＦ出力"
        '
        'ToolStripSeparator02
        '
        Me.ToolStripSeparator02.Name = "ToolStripSeparator02"
        Me.ToolStripSeparator02.Size = New System.Drawing.Size(6, 43)
        '
        'NewWindowToolButton
        '
        Me.NewWindowToolButton.Image = CType(resources.GetObject("TolFnw.Image"), System.Drawing.Image)
        Me.NewWindowToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewWindowToolButton.Name = "NewWindowToolButton"
        Me.NewWindowToolButton.Size = New System.Drawing.Size(36, 40)
        Me.NewWindowToolButton.Text = "顧新"
        Me.NewWindowToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NewWindowToolButton.ToolTipText = "顧客ファイル新規作成 (Ctrl+N)"
        '
        'ToolStripSeparator03
        '
        Me.ToolStripSeparator03.Name = "ToolStripSeparator03"
        Me.ToolStripSeparator03.Size = New System.Drawing.Size(6, 43)
        '
        'FormatCopyToolButton
        '
        Me.FormatCopyToolButton.Image = CType(resources.GetObject("TolFcp.Image"), System.Drawing.Image)
        Me.FormatCopyToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FormatCopyToolButton.Name = "FormatCopyToolButton"
        Me.FormatCopyToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FormatCopyToolButton.Text = "顧複"
        Me.FormatCopyToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FormatCopyToolButton.ToolTipText = "顧客ファイルコピー"
        '
        'MoveToolButton
        '
        Me.MoveToolButton.Image = CType(resources.GetObject("TolFmv.Image"), System.Drawing.Image)
        Me.MoveToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveToolButton.Name = "MoveToolButton"
        Me.MoveToolButton.Size = New System.Drawing.Size(36, 40)
        Me.MoveToolButton.Text = "顧移"
        Me.MoveToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.MoveToolButton.ToolTipText = "顧客ファイル移動"
        '
        'DeleteToolButton
        '
        Me.DeleteToolButton.Image = CType(resources.GetObject("TolFdl.Image"), System.Drawing.Image)
        Me.DeleteToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteToolButton.Name = "DeleteToolButton"
        Me.DeleteToolButton.Size = New System.Drawing.Size(36, 40)
        Me.DeleteToolButton.Text = "顧削"
        Me.DeleteToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DeleteToolButton.ToolTipText = "顧客ファイル削除 (Ctrl+L)"
        '
        'ToolStripSeparator04
        '
        Me.ToolStripSeparator04.Name = "ToolStripSeparator04"
        Me.ToolStripSeparator04.Size = New System.Drawing.Size(6, 43)
        '
        'SplitFlexToolButton
        '
        Me.SplitFlexToolButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolMenuItem, Me.ImportToolMenuItem, Me.ExportDataToolMenuItem})
        Me.SplitFlexToolButton.Image = CType(resources.GetObject("TolFlx.Image"), System.Drawing.Image)
        Me.SplitFlexToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitFlexToolButton.Name = "SplitFlexToolButton"
        Me.SplitFlexToolButton.Size = New System.Drawing.Size(48, 40)
        Me.SplitFlexToolButton.Text = "複顧"
        Me.SplitFlexToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SplitFlexToolButton.ToolTipText = "複数顧客ファイル処理"
        '
        'ExportToolMenuItem
        '
        Me.ExportToolMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ExportToolMenuItem.Image = CType(resources.GetObject("TolFcx2.Image"), System.Drawing.Image)
        Me.ExportToolMenuItem.Name = "ExportToolMenuItem"
        Me.ExportToolMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ExportToolMenuItem.Text = "複数顧客ファイルコピー"
        '
        'ImportToolMenuItem
        '
        Me.ImportToolMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ImportToolMenuItem.Image = CType(resources.GetObject("TolFmx2.Image"), System.Drawing.Image)
        Me.ImportToolMenuItem.Name = "ImportToolMenuItem"
        Me.ImportToolMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ImportToolMenuItem.Text = "複数顧客ファイル移動"
        '
        'ExportDataToolMenuItem
        '
        Me.ExportDataToolMenuItem.BackColor = System.Drawing.Color.Lavender
        Me.ExportDataToolMenuItem.Image = CType(resources.GetObject("TolFdx2.Image"), System.Drawing.Image)
        Me.ExportDataToolMenuItem.Name = "ExportDataToolMenuItem"
        Me.ExportDataToolMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ExportDataToolMenuItem.Text = "複数顧客ファイル削除"
        '
        'ToolStripSeparator05
        '
        Me.ToolStripSeparator05.Name = "ToolStripSeparator05"
        Me.ToolStripSeparator05.Size = New System.Drawing.Size(6, 43)
        '
        'CutToolButton
        '
        Me.CutToolButton.Image = CType(resources.GetObject("TolCut.Image"), System.Drawing.Image)
        Me.CutToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolButton.Name = "CutToolButton"
        Me.CutToolButton.Size = New System.Drawing.Size(36, 40)
        Me.CutToolButton.Text = "切取"
        Me.CutToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CutToolButton.ToolTipText = "切り取り (Ctrl+X)"
        '
        'CopyToolButton
        '
        Me.CopyToolButton.Image = CType(resources.GetObject("TolCpy.Image"), System.Drawing.Image)
        Me.CopyToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolButton.Name = "CopyToolButton"
        Me.CopyToolButton.Size = New System.Drawing.Size(36, 40)
        Me.CopyToolButton.Text = "複写"
        Me.CopyToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CopyToolButton.ToolTipText = "コピー (Ctrl+C)"
        '
        'PasteToolButton
        '
        Me.PasteToolButton.Image = CType(resources.GetObject("TolPst.Image"), System.Drawing.Image)
        Me.PasteToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolButton.Name = "PasteToolButton"
        Me.PasteToolButton.Size = New System.Drawing.Size(36, 40)
        Me.PasteToolButton.Text = "貼付"
        Me.PasteToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PasteToolButton.ToolTipText = "貼り付け (Ctrl+V)"
        '
        'toolStripSeparator06
        '
        Me.toolStripSeparator06.Name = "toolStripSeparator06"
        Me.toolStripSeparator06.Size = New System.Drawing.Size(6, 43)
        '
        'FindToolButton
        '
        Me.FindToolButton.Image = CType(resources.GetObject("TolFnd.Image"), System.Drawing.Image)
        Me.FindToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FindToolButton.Name = "FindToolButton"
        Me.FindToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FindToolButton.Text = "検索"
        Me.FindToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindToolButton.ToolTipText = "検索 (Ctrl+F)"
        '
        'FindNextToolButton
        '
        Me.FindNextToolButton.Image = CType(resources.GetObject("TolFne.Image"), System.Drawing.Image)
        Me.FindNextToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FindNextToolButton.Name = "FindNextToolButton"
        Me.FindNextToolButton.Size = New System.Drawing.Size(36, 40)
        Me.FindNextToolButton.Text = "次検"
        Me.FindNextToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindNextToolButton.ToolTipText = "次を検索 (F3)"
        '
        'ToolStripSeparator07
        '
        Me.ToolStripSeparator07.Name = "ToolStripSeparator07"
        Me.ToolStripSeparator07.Size = New System.Drawing.Size(6, 43)
        '
        'GridToolButton
        '
        Me.GridToolButton.Image = CType(resources.GetObject("TolGrj.Image"), System.Drawing.Image)
        Me.GridToolButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GridToolButton.Name = "GridToolButton"
        Me.GridToolButton.Size = New System.Drawing.Size(36, 40)
        Me.GridToolButton.Text = "グ情"
        Me.GridToolButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.GridToolButton.ToolTipText = "グループ情報表示"
        '
        'ToolStripSeparator08
        '
        Me.ToolStripSeparator08.Name = "ToolStripSeparator08"
        Me.ToolStripSeparator08.Size = New System.Drawing.Size(6, 43)
        '
        'ToolMscButton
        '
        Me.ToolMscButton.Image = CType(resources.GetObject("TolMsc.Image"), System.Drawing.Image)
        Me.ToolMscButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMscButton.Name = "ToolMscButton"
        Me.ToolMscButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolMscButton.Text = "マ呼"
        Me.ToolMscButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMscButton.ToolTipText = "マスタ呼出 (F4)"
        '
        'ToolMsrButton
        '
        Me.ToolMsrButton.Image = CType(resources.GetObject("TolMsr.Image"), System.Drawing.Image)
        Me.ToolMsrButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMsrButton.Name = "ToolMsrButton"
        Me.ToolMsrButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolMsrButton.Text = "マ登"
        Me.ToolMsrButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMsrButton.ToolTipText = "マスタ登録 (Shift+F4)"
        '
        'ToolMseButton
        '
        Me.ToolMseButton.Image = CType(resources.GetObject("TolMse.Image"), System.Drawing.Image)
        Me.ToolMseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolMseButton.Name = "ToolMseButton"
        Me.ToolMseButton.Size = New System.Drawing.Size(36, 40)
        Me.ToolMseButton.Text = "マ編"
        Me.ToolMseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolMseButton.ToolTipText = "マスタ編集 (Ctrl+M)"
        '
        'ToolStripSeparator09
        '
        Me.ToolStripSeparator09.Name = "ToolStripSeparator09"
        Me.ToolStripSeparator09.Size = New System.Drawing.Size(6, 43)
        '
        'LeftExpander
        '
        Me.LeftExpander.Controls.Add(Me.BtnCst1)
        Me.LeftExpander.Controls.Add(Me.PicExp1)
        Me.LeftExpander.Controls.Add(Me.MainSheet)
        Me.LeftExpander.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftExpander.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LeftExpander.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Pyramid, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.LeftExpander.Location = New System.Drawing.Point(0, 189)
        Me.LeftExpander.Name = "LeftExpander"
        Me.LeftExpander.Size = New System.Drawing.Size(93, 355)
        Me.LeftExpander.TabIndex = 13
        '
        'BtnCst1
        '
        Me.BtnCst1.Image = CType(resources.GetObject("BtnCst1.Image"), System.Drawing.Image)
        Me.BtnCst1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnCst1.Location = New System.Drawing.Point(8, 264)
        Me.BtnCst1.Name = "BtnCst1"
        Me.BtnCst1.Padding = New System.Windows.Forms.Padding(1)
        Me.BtnCst1.Size = New System.Drawing.Size(80, 56)
        Me.BtnCst1.TabIndex = 17
        Me.BtnCst1.Text = "カスタマイズ"
        Me.BtnCst1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnCst1.UseVisualStyleBackColor = True
        Me.BtnCst1.Visible = False
        '
        'PicExp1
        '
        Me.PicExp1.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.PicExp1.Location = New System.Drawing.Point(8, 232)
        Me.PicExp1.Name = "PicExp1"
        Me.PicExp1.Size = New System.Drawing.Size(76, 32)
        Me.PicExp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicExp1.TabIndex = 16
        Me.PicExp1.TabStop = False
        Me.PicExp1.Visible = False
        '
        'MainSheet
        '
        Me.MainSheet.AutoSize = True
        Me.MainSheet.Data = CType(resources.GetObject("XtaAaa1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.MainSheet.Location = New System.Drawing.Point(15, 2)
        Me.MainSheet.Name = "MainSheet"
        Me.MainSheet.Size = New System.Drawing.Size(64, 208)
        Me.MainSheet.TabIndex = 0
        Me.MainSheet.TabStop = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(912, 570)
        Me.Controls.Add(Me.LeftExpander)
        Me.Controls.Add(Me.BottomLabel)
        Me.Controls.Add(Me.PnlTop1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MainForm"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.XpnTop1.ResumeLayout(False)
        Me.MynPanel.ResumeLayout(False)
        Me.CheckPanel.ResumeLayout(False)
        Me.CheckPanel.PerformLayout()
        CType(Me.XtaNav1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainToolbar.ResumeLayout(False)
        Me.MainToolbar.PerformLayout()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.LeftExpander.ResumeLayout(False)
        Me.LeftExpander.PerformLayout()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
