<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GroupPasswordForm2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GroupPasswordForm2))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer
        Me.TabControl = New GrapeCity.Win.Containers.GcTabControl
        Me.GcTabPage1 = New GrapeCity.Win.Containers.GcTabPage
        Me.BtnSve1 = New System.Windows.Forms.Button
        Me.DeleteAdminPasswordButton = New System.Windows.Forms.Button
        Me.AdminPasswordNoteLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.AdminPasswordSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.GcTabPage2 = New GrapeCity.Win.Containers.GcTabPage
        Me.UserPasswordSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.UserPasswordPanel = New System.Windows.Forms.Panel
        Me.BtnSve2 = New System.Windows.Forms.Button
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.LblErr1 = New System.Windows.Forms.Label
        Me.BtnClo1 = New System.Windows.Forms.Button
        Me.HelpButton = New System.Windows.Forms.Button
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.MainContainer.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.GcTabPage1.SuspendLayout()
        CType(Me.AdminPasswordSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GcTabPage2.SuspendLayout()
        CType(Me.UserPasswordSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserPasswordPanel.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.TabControl)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Sigma, GrapeCity.Win.Common.GradientDirection.BackwardDiagonal, System.Drawing.Color.Honeydew, System.Drawing.Color.Black)
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(752, 592)
        Me.MainContainer.TabIndex = 46
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Appearance = GrapeCity.Win.Containers.TabAppearance.Buttons
        Me.TabControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControl.HotTrack = True
        Me.TabControl.HotTrackEffect = GrapeCity.Win.Containers.HotTrackEffect.Shadow
        Me.TabControl.Location = New System.Drawing.Point(8, 64)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Size = New System.Drawing.Size(736, 496)
        Me.TabControl.SizeMode = GrapeCity.Win.Containers.TabSizeMode.Normal
        Me.TabControl.TabIndex = 45
        Me.TabControl.TabPages.Add(Me.GcTabPage1)
        Me.TabControl.TabPages.Add(Me.GcTabPage2)
        Me.TabControl.TabStyle = New GrapeCity.Win.Containers.TabStyle(System.Drawing.Color.Empty, System.Drawing.Color.Empty, Nothing, GrapeCity.Win.Common.TextEffect.None, GrapeCity.Win.Common.TextHAlign.Default, GrapeCity.Win.Common.TextVAlign.Default, GrapeCity.Win.Common.ImageAlign.Default, GrapeCity.Win.Common.TextWrapMode.Default, GrapeCity.Win.Common.EllipsisMode.Default, Nothing, Nothing, New GrapeCity.Win.Common.Margins(0, 0, 0, 0), New System.Drawing.Size(160, 21))
        Me.TabControl.TransparentBackground = True
        Me.TabControl.UseMnemonic = True
        '
        'GcTabPage1
        '
        Me.GcTabPage1.Controls.Add(Me.BtnSve1)
        Me.GcTabPage1.Controls.Add(Me.DeleteAdminPasswordButton)
        Me.GcTabPage1.Controls.Add(Me.AdminPasswordNoteLabel)
        Me.GcTabPage1.Controls.Add(Me.AdminPasswordSheet)
        Me.GcTabPage1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Sigma, GrapeCity.Win.Common.GradientDirection.BackwardDiagonal, System.Drawing.Color.Honeydew, System.Drawing.Color.Black)
        Me.GcTabPage1.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage1.Name = "GcTabPage1"
        Me.GcTabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage1.Size = New System.Drawing.Size(728, 467)
        Me.GcTabPage1.TabIndex = 0
        Me.GcTabPage1.Text = "管理パスワード変更(&M)"
        Me.GcTabPage1.UseVisualStyleBackColor = True
        '
        'BtnSve1
        '
        Me.BtnSve1.Image = CType(resources.GetObject("BtnSve1.Image"), System.Drawing.Image)
        Me.BtnSve1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve1.Location = New System.Drawing.Point(176, 136)
        Me.BtnSve1.Name = "BtnSve1"
        Me.BtnSve1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve1.Size = New System.Drawing.Size(176, 40)
        Me.BtnSve1.TabIndex = 47
        Me.BtnSve1.Text = "管理パスワード保存(&S)"
        Me.BtnSve1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve1.UseVisualStyleBackColor = True
        '
        'DeleteAdminPasswordButton
        '
        Me.DeleteAdminPasswordButton.Image = CType(resources.GetObject("BtnPwx1.Image"), System.Drawing.Image)
        Me.DeleteAdminPasswordButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DeleteAdminPasswordButton.Location = New System.Drawing.Point(400, 136)
        Me.DeleteAdminPasswordButton.Name = "DeleteAdminPasswordButton"
        Me.DeleteAdminPasswordButton.Padding = New System.Windows.Forms.Padding(4)
        Me.DeleteAdminPasswordButton.Size = New System.Drawing.Size(176, 40)
        Me.DeleteAdminPasswordButton.TabIndex = 48
        Me.DeleteAdminPasswordButton.Text = "管理パスワード削除(&L)"
        Me.DeleteAdminPasswordButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DeleteAdminPasswordButton.UseVisualStyleBackColor = True
        '
        'AdminPasswordNoteLabel
        '
        Me.AdminPasswordNoteLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AdminPasswordNoteLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AdminPasswordNoteLabel.ForeColor = System.Drawing.Color.MintCream
        Me.AdminPasswordNoteLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Sigma, GrapeCity.Win.Common.GradientDirection.ForwardDiagonal, System.Drawing.Color.DarkGreen, System.Drawing.Color.Black)
        Me.AdminPasswordNoteLabel.Location = New System.Drawing.Point(16, 216)
        Me.AdminPasswordNoteLabel.Name = "AdminPasswordNoteLabel"
        Me.AdminPasswordNoteLabel.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.AdminPasswordNoteLabel.Size = New System.Drawing.Size(696, 160)
        Me.AdminPasswordNoteLabel.TabIndex = 45
        Me.AdminPasswordNoteLabel.Text = "現在の管理パスワードがあれば入力し、なければ空欄にしてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しい管理パスワードと確認用管理パスワードは同一にして、半角英数字（？文字まで）で入力してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "［管理パスワード削除］は、管理者用パスワードを" & _
            "削除します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "その後放置していれば、誰でも管理者になることができるようになりますので、運用には十分ご注意ください。"
        Me.AdminPasswordNoteLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        Me.AdminPasswordNoteLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.Word
        '
        'AdminPasswordSheet
        '
        Me.AdminPasswordSheet.Data = CType(resources.GetObject("XtaSve1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.AdminPasswordSheet.Location = New System.Drawing.Point(32, 32)
        Me.AdminPasswordSheet.Name = "AdminPasswordSheet"
        Me.AdminPasswordSheet.Size = New System.Drawing.Size(544, 78)
        Me.AdminPasswordSheet.TabIndex = 2
        '
        'GcTabPage2
        '
        Me.GcTabPage2.Controls.Add(Me.UserPasswordSheet)
        Me.GcTabPage2.Controls.Add(Me.UserPasswordPanel)
        Me.GcTabPage2.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Sigma, GrapeCity.Win.Common.GradientDirection.BackwardDiagonal, System.Drawing.Color.Honeydew, System.Drawing.Color.Black)
        Me.GcTabPage2.Location = New System.Drawing.Point(4, 25)
        Me.GcTabPage2.Name = "GcTabPage2"
        Me.GcTabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.GcTabPage2.Size = New System.Drawing.Size(728, 467)
        Me.GcTabPage2.TabIndex = 2
        Me.GcTabPage2.Text = "利用パスワード設定(&U)"
        Me.GcTabPage2.UseVisualStyleBackColor = True
        '
        'UserPasswordSheet
        '
        Me.UserPasswordSheet.Data = CType(resources.GetObject("XtaUsp1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.UserPasswordSheet.Location = New System.Drawing.Point(8, 64)
        Me.UserPasswordSheet.Name = "UserPasswordSheet"
        Me.UserPasswordSheet.Size = New System.Drawing.Size(696, 360)
        Me.UserPasswordSheet.TabIndex = 6
        '
        'UserPasswordPanel
        '
        Me.UserPasswordPanel.Controls.Add(Me.BtnSve2)
        Me.UserPasswordPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.UserPasswordPanel.Location = New System.Drawing.Point(3, 3)
        Me.UserPasswordPanel.Name = "UserPasswordPanel"
        Me.UserPasswordPanel.Size = New System.Drawing.Size(722, 56)
        Me.UserPasswordPanel.TabIndex = 5
        '
        'BtnSve2
        '
        Me.BtnSve2.Image = CType(resources.GetObject("BtnSve2.Image"), System.Drawing.Image)
        Me.BtnSve2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSve2.Location = New System.Drawing.Point(16, 8)
        Me.BtnSve2.Name = "BtnSve2"
        Me.BtnSve2.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSve2.Size = New System.Drawing.Size(176, 40)
        Me.BtnSve2.TabIndex = 48
        Me.BtnSve2.Text = "利用パスワード保存(&S)"
        Me.BtnSve2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSve2.UseVisualStyleBackColor = True
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.LblErr1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(752, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'LblErr1
        '
        Me.LblErr1.AutoSize = True
        Me.LblErr1.BackColor = System.Drawing.Color.LavenderBlush
        Me.LblErr1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblErr1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblErr1.ForeColor = System.Drawing.Color.Maroon
        Me.LblErr1.Location = New System.Drawing.Point(136, 24)
        Me.LblErr1.Name = "LblErr1"
        Me.LblErr1.Size = New System.Drawing.Size(428, 15)
        Me.LblErr1.TabIndex = 68
        Me.LblErr1.Text = "エラーのため、利用パスワードは表示されませんので、再度設定・保存してください。"
        Me.LblErr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblErr1.Visible = False
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 66
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(704, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 67
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Sulfur, GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.DarkGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 568)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(752, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'GroupPasswordForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 635)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GroupPasswordForm2"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.GcTabPage1.ResumeLayout(False)
        CType(Me.AdminPasswordSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GcTabPage2.ResumeLayout(False)
        CType(Me.UserPasswordSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserPasswordPanel.ResumeLayout(False)
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents TabControl As GrapeCity.Win.Containers.GcTabControl
    Friend WithEvents GcTabPage1 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents DeleteAdminPasswordButton As System.Windows.Forms.Button
    Friend WithEvents AdminPasswordNoteLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents AdminPasswordSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents GcTabPage2 As GrapeCity.Win.Containers.GcTabPage
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents UserPasswordPanel As System.Windows.Forms.Panel
    Friend WithEvents UserPasswordSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnSve2 As System.Windows.Forms.Button
    Friend WithEvents LblErr1 As System.Windows.Forms.Label
End Class
