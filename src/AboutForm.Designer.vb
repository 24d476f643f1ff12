<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer
        Me.NoticeLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.OsLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.InfoContainer = New GrapeCity.Win.Containers.GcContainer
        Me.PicIco1 = New System.Windows.Forms.PictureBox
        Me.MicrosoftCopyrightLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.CopyrightLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.PicExp1 = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.ProductNameLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.InfoSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.LorsaVikLogoPicture = New System.Windows.Forms.PictureBox
        Me.BtnClo1 = New System.Windows.Forms.Button
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.MainContainer.SuspendLayout()
        Me.InfoContainer.SuspendLayout()
        CType(Me.PicIco1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InfoSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        CType(Me.LorsaVikLogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.NoticeLabel)
        Me.MainContainer.Controls.Add(Me.OsLabel)
        Me.MainContainer.Controls.Add(Me.InfoContainer)
        Me.MainContainer.Controls.Add(Me.InfoSheet)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ReverseDiagonal, GrapeCity.Win.Common.GradientDirection.BackwardDiagonal, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(16, 16)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(624, 568)
        Me.MainContainer.TabIndex = 48
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoticeLabel.ForeColor = System.Drawing.Color.Silver
        Me.NoticeLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Solid, GrapeCity.Win.Common.GradientDirection.ForwardDiagonal, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)), System.Drawing.Color.Black)
        Me.NoticeLabel.Location = New System.Drawing.Point(16, 504)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.Size = New System.Drawing.Size(592, 32)
        Me.NoticeLabel.TabIndex = 52
        Me.NoticeLabel.Text = "この製品は日本国著作権法及び国際条約により保護されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この製品の全部または一部を無断で複製したり、無断で複製物を頒布すると、著作権の" & _
            "侵害となりますのでご注意ください。"
        Me.NoticeLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Trailing
        Me.NoticeLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Trailing
        Me.NoticeLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.WordWrap
        '
        'OsLabel
        '
        Me.OsLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OsLabel.ForeColor = System.Drawing.Color.White
        Me.OsLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ReverseDiagonal, GrapeCity.Win.Common.GradientDirection.Down, System.Drawing.Color.LightGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.OsLabel.Location = New System.Drawing.Point(16, 456)
        Me.OsLabel.Name = "OsLabel"
        Me.OsLabel.Size = New System.Drawing.Size(592, 35)
        Me.OsLabel.TabIndex = 51
        Me.OsLabel.Text = "稼働対象ＯＳ： 日本語 Windows 7/Vista/XP★" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.OsLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Trailing
        Me.OsLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Trailing
        '
        'InfoContainer
        '
        Me.InfoContainer.Controls.Add(Me.PicIco1)
        Me.InfoContainer.Controls.Add(Me.MicrosoftCopyrightLabel)
        Me.InfoContainer.Controls.Add(Me.CopyrightLabel)
        Me.InfoContainer.Controls.Add(Me.PicExp1)
        Me.InfoContainer.Controls.Add(Me.TitleLabel)
        Me.InfoContainer.Controls.Add(Me.ProductNameLabel)
        Me.InfoContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.ReverseDiagonal, GrapeCity.Win.Common.GradientDirection.Down, System.Drawing.Color.LightGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.InfoContainer.Location = New System.Drawing.Point(16, 56)
        Me.InfoContainer.Name = "InfoContainer"
        Me.InfoContainer.Size = New System.Drawing.Size(592, 160)
        Me.InfoContainer.TabIndex = 50
        '
        'PicIco1
        '
        Me.PicIco1.Image = CType(resources.GetObject("PicIco1.Image"), System.Drawing.Image)
        Me.PicIco1.Location = New System.Drawing.Point(12, 100)
        Me.PicIco1.Name = "PicIco1"
        Me.PicIco1.Size = New System.Drawing.Size(48, 48)
        Me.PicIco1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicIco1.TabIndex = 55
        Me.PicIco1.TabStop = False
        '
        'MicrosoftCopyrightLabel
        '
        Me.MicrosoftCopyrightLabel.BackColor = System.Drawing.Color.Transparent
        Me.MicrosoftCopyrightLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MicrosoftCopyrightLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.MicrosoftCopyrightLabel.Location = New System.Drawing.Point(184, 128)
        Me.MicrosoftCopyrightLabel.Name = "MicrosoftCopyrightLabel"
        Me.MicrosoftCopyrightLabel.Size = New System.Drawing.Size(384, 16)
        Me.MicrosoftCopyrightLabel.TabIndex = 54
        Me.MicrosoftCopyrightLabel.Text = "Portion Copy-right＆Copy; 1987-2012 Microsoft Corporation.★"
        Me.MicrosoftCopyrightLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.MicrosoftCopyrightLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Trailing
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.BackColor = System.Drawing.Color.Transparent
        Me.CopyrightLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CopyrightLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.CopyrightLabel.Location = New System.Drawing.Point(184, 104)
        Me.CopyrightLabel.Name = "CopyrightLabel"
        Me.CopyrightLabel.Size = New System.Drawing.Size(384, 24)
        Me.CopyrightLabel.TabIndex = 53
        Me.CopyrightLabel.Text = "Copyright(C) 1998-2012 Contoso Works.★"
        Me.CopyrightLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.CopyrightLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Trailing
        '
        'PicExp1
        '
        Me.PicExp1.Image = CType(resources.GetObject("PicExp1.Image"), System.Drawing.Image)
        Me.PicExp1.Location = New System.Drawing.Point(496, 16)
        Me.PicExp1.Name = "PicExp1"
        Me.PicExp1.Size = New System.Drawing.Size(76, 32)
        Me.PicExp1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicExp1.TabIndex = 52
        Me.PicExp1.TabStop = False
        Me.PicExp1.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.TitleLabel.Location = New System.Drawing.Point(40, 24)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(263, 33)
        Me.TitleLabel.TabIndex = 50
        Me.TitleLabel.Text = "自由自在！顧客管理ソフト★"
        Me.TitleLabel.TextEffect = GrapeCity.Win.Common.TextEffect.Embossed
        '
        'ProductNameLabel
        '
        Me.ProductNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProductNameLabel.Font = New System.Drawing.Font("メイリオ", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductNameLabel.ForeColor = System.Drawing.Color.GhostWhite
        Me.ProductNameLabel.Location = New System.Drawing.Point(8, 56)
        Me.ProductNameLabel.Name = "ProductNameLabel"
        Me.ProductNameLabel.Size = New System.Drawing.Size(576, 48)
        Me.ProductNameLabel.TabIndex = 44
        Me.ProductNameLabel.Text = "『顧客番★★★★・★★ユーザパック 5.0』★"
        Me.ProductNameLabel.TextEffect = GrapeCity.Win.Common.TextEffect.EmbossedNoBorder
        Me.ProductNameLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Trailing
        Me.ProductNameLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Trailing
        '
        'InfoSheet
        '
        Me.InfoSheet.Data = CType(resources.GetObject("XtaVer1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.InfoSheet.Location = New System.Drawing.Point(16, 232)
        Me.InfoSheet.Name = "InfoSheet"
        Me.InfoSheet.Size = New System.Drawing.Size(594, 214)
        Me.InfoSheet.TabIndex = 47
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.LorsaVikLogoPicture)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(624, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'LorsaVikLogoPicture
        '
        Me.LorsaVikLogoPicture.Image = CType(resources.GetObject("PicWsl1.Image"), System.Drawing.Image)
        Me.LorsaVikLogoPicture.Location = New System.Drawing.Point(528, 8)
        Me.LorsaVikLogoPicture.Name = "LorsaVikLogoPicture"
        Me.LorsaVikLogoPicture.Size = New System.Drawing.Size(81, 38)
        Me.LorsaVikLogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LorsaVikLogoPicture.TabIndex = 52
        Me.LorsaVikLogoPicture.TabStop = False
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 46
        Me.BtnClo1.Text = "閉じる"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Solid, CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 544)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(624, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Trailing
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Trailing
        '
        'AboutForm
        '
        Me.AcceptButton = Me.BtnClo1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClo1
        Me.ClientSize = New System.Drawing.Size(658, 684)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.InfoContainer.ResumeLayout(False)
        Me.InfoContainer.PerformLayout()
        CType(Me.PicIco1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicExp1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InfoSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        CType(Me.LorsaVikLogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents ProductNameLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents InfoSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents InfoContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PicExp1 As System.Windows.Forms.PictureBox
    Friend WithEvents TitleLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents CopyrightLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents MicrosoftCopyrightLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents OsLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents PicIco1 As System.Windows.Forms.PictureBox
    Friend WithEvents LorsaVikLogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents NoticeLabel As GrapeCity.Win.Buttons.GcLabel
End Class
