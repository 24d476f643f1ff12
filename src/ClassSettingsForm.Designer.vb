<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClassSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClassSettingsForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.SettingsTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.BasicSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.HistorySheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.ExtendedSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage()
        Me.XtaGen1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.ClassGroup = New System.Windows.Forms.GroupBox()
        Me.BtnPst1 = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.BtnChg1 = New System.Windows.Forms.Button()
        Me.ClassLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnSve1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.SettingsTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.BasicSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.HistorySheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage3.SuspendLayout()
        CType(Me.ExtendedSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage4.SuspendLayout()
        CType(Me.XtaGen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.ClassGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.SettingsTabs)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Radial, GrapeCity.Win.Common.GradientDirection.Center, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(928, 608)
        Me.MainContainer.TabIndex = 2
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Appearance = GrapeCity.Win.Containers.TabAppearance.Bar
        Me.SettingsTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.SettingsTabs.HotTrack = True
        Me.SettingsTabs.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.Bold
        Me.SettingsTabs.Location = New System.Drawing.Point(8, 80)
        Me.SettingsTabs.Name = "SettingsTabs"
        Me.SettingsTabs.Size = New System.Drawing.Size(912, 496)
        Me.SettingsTabs.SizeMode = GrapeCity.Win.Containers.TabSizeMode.Fixed
        Me.SettingsTabs.TabIndex = 45
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage1)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage2)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage3)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage4)
        Me.SettingsTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, GrapeCity.Win.Common.TextEffect.Flat, GrapeCity.Win.Common.TextHAlign.Left, GrapeCity.Win.Common.TextVAlign.Top, GrapeCity.Win.Common.ImageAlign.Left, GrapeCity.Win.Common.TextWrapMode.NoWrap, GrapeCity.Win.Common.EllipsisMode.None, Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(111, 21))
        Me.SettingsTabs.TransparentBackground = True
        Me.SettingsTabs.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.BasicSheet)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(904, 467)
        Me.GcTabPage1.TabIndex = 5
        Me.GcTabPage1.Text = "基本入力(&B)"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'BasicSheet
        '
        Me.BasicSheet.Data = CType(resources.GetObject("XtaAab1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.BasicSheet.Location = New System.Drawing.Point(8, 8)
        Me.BasicSheet.Name = "BasicSheet"
        Me.BasicSheet.Size = New System.Drawing.Size(888, 424)
        Me.BasicSheet.TabIndex = 54
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.HistorySheet)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(904, 467)
        Me.GcTabPage2.TabIndex = 6
        Me.GcTabPage2.Text = "履歴入力(&H)"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'HistorySheet
        '
        Me.HistorySheet.Data = CType(resources.GetObject("XtaAah1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.HistorySheet.Location = New System.Drawing.Point(8, 8)
        Me.HistorySheet.Name = "HistorySheet"
        Me.HistorySheet.Size = New System.Drawing.Size(584, 216)
        Me.HistorySheet.TabIndex = 55
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.ExtendedSheet)
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage3.Size = New System.Drawing.Size(904, 467)
        Me.GcTabPage3.TabIndex = 7
        Me.GcTabPage3.Text = "拡張入力(&E)"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'ExtendedSheet
        '
        Me.ExtendedSheet.Data = CType(resources.GetObject("XtaXpd1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ExtendedSheet.Location = New System.Drawing.Point(8, 8)
        Me.ExtendedSheet.Name = "ExtendedSheet"
        Me.ExtendedSheet.Size = New System.Drawing.Size(528, 152)
        Me.ExtendedSheet.TabIndex = 56
        '
        'GcTabPage4
        '
        Me.GcTabPage4.Controls.Add(Me.XtaGen1)
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage4.Size = New System.Drawing.Size(904, 467)
        Me.GcTabPage4.TabIndex = 8
        Me.GcTabPage4.Text = "一般(&G)"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'XtaGen1
        '
        Me.XtaGen1.Data = CType(resources.GetObject("XtaGen1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaGen1.Location = New System.Drawing.Point(8, 8)
        Me.XtaGen1.Name = "XtaGen1"
        Me.XtaGen1.Size = New System.Drawing.Size(616, 440)
        Me.XtaGen1.TabIndex = 56
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.ClassGroup)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(928, 72)
        Me.PnlTop1.TabIndex = 44
        '
        'ClassGroup
        '
        Me.ClassGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClassGroup.Controls.Add(Me.BtnPst1)
        Me.ClassGroup.Controls.Add(Me.CopyButton)
        Me.ClassGroup.Controls.Add(Me.BtnChg1)
        Me.ClassGroup.Controls.Add(Me.ClassLabel)
        Me.ClassGroup.Location = New System.Drawing.Point(256, 8)
        Me.ClassGroup.Name = "ClassGroup"
        Me.ClassGroup.Size = New System.Drawing.Size(608, 56)
        Me.ClassGroup.TabIndex = 60
        Me.ClassGroup.TabStop = False
        Me.ClassGroup.Text = "クラス"
        '
        'BtnPst1
        '
        Me.BtnPst1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPst1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPst1.Location = New System.Drawing.Point(512, 16)
        Me.BtnPst1.Name = "BtnPst1"
        Me.BtnPst1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPst1.Size = New System.Drawing.Size(80, 32)
        Me.BtnPst1.TabIndex = 97
        Me.BtnPst1.Text = "貼付(&P)"
        Me.BtnPst1.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CopyButton.Location = New System.Drawing.Point(432, 16)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CopyButton.Size = New System.Drawing.Size(80, 32)
        Me.CopyButton.TabIndex = 96
        Me.CopyButton.Text = "コピー(&C)"
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'BtnChg1
        '
        Me.BtnChg1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnChg1.Image = CType(resources.GetObject("BtnChg1.Image"), System.Drawing.Image)
        Me.BtnChg1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg1.Location = New System.Drawing.Point(312, 12)
        Me.BtnChg1.Name = "BtnChg1"
        Me.BtnChg1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnChg1.Size = New System.Drawing.Size(104, 40)
        Me.BtnChg1.TabIndex = 95
        Me.BtnChg1.Text = "変更(&L)"
        Me.BtnChg1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnChg1.UseVisualStyleBackColor = True
        '
        'ClassLabel
        '
        Me.ClassLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClassLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClassLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ClassLabel.ForeColor = System.Drawing.Color.Black
        Me.ClassLabel.Location = New System.Drawing.Point(16, 24)
        Me.ClassLabel.Name = "ClassLabel"
        Me.ClassLabel.Size = New System.Drawing.Size(296, 20)
        Me.ClassLabel.TabIndex = 2
        Me.ClassLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(880, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 98
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(128, 16)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 42
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BtnSve1
        '
        Me.BtnSve1.Image = CType(resources.GetObject("BtnSve1.Image"), System.Drawing.Image)
        Me.BtnSve1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve1.Location = New System.Drawing.Point(8, 16)
        Me.BtnSve1.Name = "BtnSve1"
        Me.BtnSve1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve1.Size = New System.Drawing.Size(108, 40)
        Me.BtnSve1.TabIndex = 41
        Me.BtnSve1.Text = "保存(&S)"
        Me.BtnSve1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Horizontal, GrapeCity.Win.Common.GradientDirection.Backward, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 584)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(928, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'ClassSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(957, 629)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "ClassSettingsForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.SettingsTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.BasicSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.HistorySheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage3.ResumeLayout(False)
        CType(Me.ExtendedSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage4.ResumeLayout(False)
        CType(Me.XtaGen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ClassGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents SettingsTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents BasicSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents HistorySheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents ExtendedSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaGen1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents ClassGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ClassLabel As System.Windows.Forms.Label
    Friend WithEvents BtnChg1 As System.Windows.Forms.Button
    Friend WithEvents BtnPst1 As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
End Class
