<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirstRunDialog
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.MenuPanel = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnDko1 = New System.Windows.Forms.Button()
        Me.BtnCnv1 = New System.Windows.Forms.Button()
        Me.BtnRsa1 = New System.Windows.Forms.Button()
        Me.BtnRes1 = New System.Windows.Forms.Button()
        Me.BtnBak1 = New System.Windows.Forms.Button()
        Me.MenuLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.MenuPanel.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.MenuPanel)
        Me.MainContainer.Controls.Add(Me.MenuLabel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Downward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(472, 416)
        Me.MainContainer.TabIndex = 47
        '
        'MenuLabel
        '
        Me.MenuLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuLabel.ForeColor = System.Drawing.Color.Black
        Me.MenuLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.White, System.Drawing.Color.PaleGoldenrod)
        Me.MenuLabel.Location = New System.Drawing.Point(16, 64)
        Me.MenuLabel.Name = "MenuLabel"
        Me.MenuLabel.Size = New System.Drawing.Size(440, 48)
        Me.MenuLabel.TabIndex = 1
        Me.MenuLabel.Text = "実行する処理を選んでください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "［閉じる］で、『顧客番』を起動します。"
        Me.MenuLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Left
        Me.MenuLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'MenuPanel
        '
        Me.MenuPanel.Controls.Add(Me.BtnDko1)
        Me.MenuPanel.Controls.Add(Me.BtnCnv1)
        Me.MenuPanel.Controls.Add(Me.BtnRsa1)
        Me.MenuPanel.Controls.Add(Me.BtnRes1)
        Me.MenuPanel.Controls.Add(Me.BtnBak1)
        Me.MenuPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.PathRectangular, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MenuPanel.Location = New System.Drawing.Point(16, 120)
        Me.MenuPanel.Name = "MenuPanel"
        Me.MenuPanel.Size = New System.Drawing.Size(440, 248)
        Me.MenuPanel.TabIndex = 2
        '
        'BtnBak1
        '
        Me.BtnBak1.Location = New System.Drawing.Point(64, 12)
        Me.BtnBak1.Name = "BtnBak1"
        Me.BtnBak1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnBak1.Size = New System.Drawing.Size(312, 40)
        Me.BtnBak1.TabIndex = 0
        Me.BtnBak1.Text = "手動バックアップ(&B)"
        Me.BtnBak1.UseVisualStyleBackColor = True
        '
        'BtnRes1
        '
        Me.BtnRes1.Location = New System.Drawing.Point(64, 58)
        Me.BtnRes1.Name = "BtnRes1"
        Me.BtnRes1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnRes1.Size = New System.Drawing.Size(312, 40)
        Me.BtnRes1.TabIndex = 1
        Me.BtnRes1.Text = "手動リストア（復元）(&R)"
        Me.BtnRes1.UseVisualStyleBackColor = True
        '
        'BtnRsa1
        '
        Me.BtnRsa1.Location = New System.Drawing.Point(64, 104)
        Me.BtnRsa1.Name = "BtnRsa1"
        Me.BtnRsa1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnRsa1.Size = New System.Drawing.Size(312, 40)
        Me.BtnRsa1.TabIndex = 2
        Me.BtnRsa1.Text = "自動リストア（復元）(&A)"
        Me.BtnRsa1.UseVisualStyleBackColor = True
        '
        'BtnCnv1
        '
        Me.BtnCnv1.Location = New System.Drawing.Point(64, 150)
        Me.BtnCnv1.Name = "BtnCnv1"
        Me.BtnCnv1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnCnv1.Size = New System.Drawing.Size(312, 40)
        Me.BtnCnv1.TabIndex = 3
        Me.BtnCnv1.Text = "旧バージョンからのコンバージョン(&C)"
        Me.BtnCnv1.UseVisualStyleBackColor = True
        '
        'BtnDko1
        '
        Me.BtnDko1.Location = New System.Drawing.Point(64, 196)
        Me.BtnDko1.Name = "BtnDko1"
        Me.BtnDko1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnDko1.Size = New System.Drawing.Size(312, 40)
        Me.BtnDko1.TabIndex = 4
        Me.BtnDko1.Text = "どこでも『顧客番』(&U)"
        Me.BtnDko1.UseVisualStyleBackColor = True
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(472, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnClo1
        '
        Me.BtnClo1.Location = New System.Drawing.Point(16, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(112, 40)
        Me.BtnClo1.TabIndex = 45
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 392)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(472, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'FirstRunDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 458)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FirstRunDialog"
        Me.ShowInTaskbar = True
        Me.MainContainer.ResumeLayout(False)
        Me.MenuPanel.ResumeLayout(False)
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents MenuLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents MenuPanel As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BtnBak1 As System.Windows.Forms.Button
    Friend WithEvents BtnRes1 As System.Windows.Forms.Button
    Friend WithEvents BtnRsa1 As System.Windows.Forms.Button
    Friend WithEvents BtnCnv1 As System.Windows.Forms.Button
    Friend WithEvents BtnDko1 As System.Windows.Forms.Button
End Class
