<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InitialSettingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InitialSettingsForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.SettingsTabs = New GrapeCity.Win.Containers.GcTabControl()
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage()
        Me.LocalSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage()
        Me.MailSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BodyTextBox = New System.Windows.Forms.TextBox()
        Me.BodyLabel = New System.Windows.Forms.Label()
        Me.GcTabPage3 = New GrapeCity.Win.Containers.GcTabPage()
        Me.ClassSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.GcTabPage4 = New GrapeCity.Win.Containers.GcTabPage()
        Me.GroupSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnSve1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.SettingsTabs.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.LocalSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.MailSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage3.SuspendLayout()
        CType(Me.ClassSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage4.SuspendLayout()
        CType(Me.GroupSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.SettingsTabs)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(824, 680)
        Me.MainContainer.TabIndex = 42
        '
        'SettingsTabs
        '
        Me.SettingsTabs.Appearance = CType(16, GrapeCity.Win.Containers.TabAppearance)
        Me.SettingsTabs.Cursor = System.Windows.Forms.Cursors.Default
        Me.SettingsTabs.HotTrack = True
        Me.SettingsTabs.HotTrackEffect = CType(2, GrapeCity.Win.Containers.HotTrackEffect)
        Me.SettingsTabs.Location = New System.Drawing.Point(8, 72)
        Me.SettingsTabs.Name = "SettingsTabs"
        Me.SettingsTabs.Size = New System.Drawing.Size(800, 568)
        Me.SettingsTabs.SizeMode = CType(1, GrapeCity.Win.Containers.TabSizeMode)
        Me.SettingsTabs.TabIndex = 44
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage1)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage2)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage3)
        Me.SettingsTabs.TabPages.Add(Me.GcTabPage4)
        Me.SettingsTabs.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, CType(0, GrapeCity.Win.Common.TextEffect), CType(0, GrapeCity.Win.Common.TextHAlign), CType(0, GrapeCity.Win.Common.TextVAlign), CType(0, GrapeCity.Win.Common.ImageAlign), CType(0, GrapeCity.Win.Common.TextWrapMode), CType(0, GrapeCity.Win.Common.EllipsisMode), Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(111, 21))
        Me.SettingsTabs.TransparentBackground = True
        Me.SettingsTabs.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.LocalSheet)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(792, 539)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "ローカル(&L)"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'LocalSheet
        '
        Me.LocalSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LocalSheet.Data = CType(resources.GetObject("XtaLcl1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.LocalSheet.Location = New System.Drawing.Point(8, 8)
        Me.LocalSheet.Name = "LocalSheet"
        Me.LocalSheet.Size = New System.Drawing.Size(776, 524)
        Me.LocalSheet.TabIndex = 1
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.MailSheet)
        Me.GcTabPage2.Controls.Add(Me.BodyTextBox)
        Me.GcTabPage2.Controls.Add(Me.BodyLabel)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(792, 539)
        Me.GcTabPage2.TabIndex = 1
        Me.GcTabPage2.Text = "独自メーラ(&M)"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'MailSheet
        '
        Me.MailSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MailSheet.Data = CType(resources.GetObject("XtaMlx1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.MailSheet.Location = New System.Drawing.Point(8, 8)
        Me.MailSheet.Name = "MailSheet"
        Me.MailSheet.Size = New System.Drawing.Size(781, 220)
        Me.MailSheet.TabIndex = 51
        '
        'BodyTextBox
        '
        Me.BodyTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BodyTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BodyTextBox.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.BodyTextBox.Location = New System.Drawing.Point(8, 255)
        Me.BodyTextBox.Multiline = True
        Me.BodyTextBox.Name = "BodyTextBox"
        Me.BodyTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BodyTextBox.Size = New System.Drawing.Size(781, 276)
        Me.BodyTextBox.TabIndex = 53
        '
        'BodyLabel
        '
        Me.BodyLabel.AutoSize = True
        Me.BodyLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BodyLabel.Location = New System.Drawing.Point(8, 231)
        Me.BodyLabel.Name = "BodyLabel"
        Me.BodyLabel.Size = New System.Drawing.Size(48, 20)
        Me.BodyLabel.TabIndex = 52
        Me.BodyLabel.Text = "本文："
        '
        'GcTabPage3
        '
        Me.GcTabPage3.Controls.Add(Me.ClassSheet)
        Me.GcTabPage3.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage3.Name = "GcTabPage3"
        Me.GcTabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage3.Size = New System.Drawing.Size(792, 539)
        Me.GcTabPage3.TabIndex = 2
        Me.GcTabPage3.Text = "クラス(&C)"
        Me.GcTabPage3.UseVisualStyleBackColor = True
        '
        'ClassSheet
        '
        Me.ClassSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ClassSheet.Data = CType(resources.GetObject("XtaCla1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ClassSheet.Location = New System.Drawing.Point(8, 7)
        Me.ClassSheet.Name = "ClassSheet"
        Me.ClassSheet.Size = New System.Drawing.Size(776, 524)
        Me.ClassSheet.TabIndex = 2
        '
        'GcTabPage4
        '
        Me.GcTabPage4.Controls.Add(Me.GroupSheet)
        Me.GcTabPage4.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage4.Name = "GcTabPage4"
        Me.GcTabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage4.Size = New System.Drawing.Size(792, 539)
        Me.GcTabPage4.TabIndex = 3
        Me.GcTabPage4.Text = "グループ(&G)"
        Me.GcTabPage4.UseVisualStyleBackColor = True
        '
        'GroupSheet
        '
        Me.GroupSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupSheet.Data = CType(resources.GetObject("XtaGrp1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.GroupSheet.Location = New System.Drawing.Point(8, 7)
        Me.GroupSheet.Name = "GroupSheet"
        Me.GroupSheet.Size = New System.Drawing.Size(776, 524)
        Me.GroupSheet.TabIndex = 3
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.DescriptionLabel)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(824, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(776, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 59
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescriptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DescriptionLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DescriptionLabel.ForeColor = System.Drawing.Color.Black
        Me.DescriptionLabel.Location = New System.Drawing.Point(256, 16)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(394, 20)
        Me.DescriptionLabel.TabIndex = 43
        Me.DescriptionLabel.Text = "共有の場合でも、ローカル／独自メーラタブは個別ＰＣの設定値です。"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(128, 8)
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
        Me.BtnSve1.Location = New System.Drawing.Point(8, 8)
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
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 656)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(824, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'InitialSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 705)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "InitialSettingsForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.SettingsTabs.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.LocalSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        Me.GcTabPage2.PerformLayout()
        CType(Me.MailSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage3.ResumeLayout(False)
        CType(Me.ClassSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage4.ResumeLayout(False)
        CType(Me.GroupSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents SettingsTabs As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents LocalSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage3 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents GcTabPage4 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents MailSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BodyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BodyLabel As System.Windows.Forms.Label
    Friend WithEvents ClassSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GroupSheet As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
