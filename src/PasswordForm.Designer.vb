<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PasswordForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PasswordForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.SaveNoticeLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.SaveSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.CheckSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.DeletePasswordButton = New System.Windows.Forms.Button()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        CType(Me.SaveSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.SaveNoticeLabel)
        Me.MainContainer.Controls.Add(Me.SaveSheet)
        Me.MainContainer.Controls.Add(Me.CheckSheet)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalBack, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(16, 16)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(560, 392)
        Me.MainContainer.TabIndex = 45
        '
        'SaveNoticeLabel
        '
        Me.SaveNoticeLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveNoticeLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SaveNoticeLabel.ForeColor = System.Drawing.Color.White
        Me.SaveNoticeLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.DiagonalBack, GrapeCity.Win.Common.GradientDirection.None, System.Drawing.Color.OliveDrab, System.Drawing.Color.DarkGreen)
        Me.SaveNoticeLabel.Location = New System.Drawing.Point(16, 256)
        Me.SaveNoticeLabel.Name = "SaveNoticeLabel"
        Me.SaveNoticeLabel.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SaveNoticeLabel.Size = New System.Drawing.Size(528, 96)
        Me.SaveNoticeLabel.TabIndex = 44
        Me.SaveNoticeLabel.Text = "現在のパスワードがあれば入力し、なければ空欄にしてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいパスワードと確認用パスワードは" & _
    "同一にして、半角英数字（？文字まで）で入力してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "［パスワード削除］は、パスワード管理を中止します。"
        Me.SaveNoticeLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Far
        Me.SaveNoticeLabel.Visible = False
        Me.SaveNoticeLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.WordWrap
        '
        'SaveSheet
        '
        Me.SaveSheet.Data = CType(resources.GetObject("XtaSve1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.SaveSheet.Location = New System.Drawing.Point(16, 152)
        Me.SaveSheet.Name = "SaveSheet"
        Me.SaveSheet.Size = New System.Drawing.Size(524, 78)
        Me.SaveSheet.TabIndex = 1
        '
        'CheckSheet
        '
        Me.CheckSheet.Data = CType(resources.GetObject("XtaChk1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CheckSheet.Location = New System.Drawing.Point(16, 72)
        Me.CheckSheet.Name = "CheckSheet"
        Me.CheckSheet.Size = New System.Drawing.Size(524, 74)
        Me.CheckSheet.TabIndex = 0
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.DeletePasswordButton)
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(560, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(512, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 67
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'DeletePasswordButton
        '
        Me.DeletePasswordButton.Image = CType(resources.GetObject("BtnPwx1.Image"), System.Drawing.Image)
        Me.DeletePasswordButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DeletePasswordButton.Location = New System.Drawing.Point(336, 8)
        Me.DeletePasswordButton.Name = "DeletePasswordButton"
        Me.DeletePasswordButton.Padding = New System.Windows.Forms.Padding(4)
        Me.DeletePasswordButton.Size = New System.Drawing.Size(152, 40)
        Me.DeletePasswordButton.TabIndex = 47
        Me.DeletePasswordButton.Text = "パスワード削除(&L)"
        Me.DeletePasswordButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DeletePasswordButton.UseVisualStyleBackColor = True
        Me.DeletePasswordButton.Visible = False
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(136, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(104, 40)
        Me.BtnEsc1.TabIndex = 46
        Me.BtnEsc1.Text = "取消(&C)"
        Me.BtnEsc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Image = CType(resources.GetObject("BtnEnt1.Image"), System.Drawing.Image)
        Me.BtnEnt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnt1.Location = New System.Drawing.Point(16, 8)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(104, 40)
        Me.BtnEnt1.TabIndex = 45
        Me.BtnEnt1.Text = "決定(&O)"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, GrapeCity.Win.Common.GradientDirection.ForwardDiagonal, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 368)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(560, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Near
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Far
        '
        'PasswordForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 435)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PasswordForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        CType(Me.SaveSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents CheckSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents SaveSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents DeletePasswordButton As System.Windows.Forms.Button
    Friend WithEvents SaveNoticeLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents HelpButton As Button
End Class
