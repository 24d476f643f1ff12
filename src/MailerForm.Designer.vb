<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailerForm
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
        Me.BodyTextBox = New System.Windows.Forms.TextBox()
        Me.BodyLabel = New System.Windows.Forms.Label()
        Me.SubjectTextBox = New System.Windows.Forms.TextBox()
        Me.SubjectLabel = New System.Windows.Forms.Label()
        Me.AddressSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.SenderLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnSnd1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        CType(Me.AddressSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.BodyTextBox)
        Me.MainContainer.Controls.Add(Me.BodyLabel)
        Me.MainContainer.Controls.Add(Me.SubjectTextBox)
        Me.MainContainer.Controls.Add(Me.SubjectLabel)
        Me.MainContainer.Controls.Add(Me.AddressSheet)
        Me.MainContainer.Controls.Add(Me.SenderLabel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Downward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(720, 600)
        Me.MainContainer.TabIndex = 47
        '
        'SenderLabel
        '
        Me.SenderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SenderLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SenderLabel.ForeColor = System.Drawing.Color.Black
        Me.SenderLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.White, System.Drawing.Color.PaleGoldenrod)
        Me.SenderLabel.Location = New System.Drawing.Point(16, 64)
        Me.SenderLabel.Name = "SenderLabel"
        Me.SenderLabel.Size = New System.Drawing.Size(688, 40)
        Me.SenderLabel.TabIndex = 1
        Me.SenderLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Left
        Me.SenderLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'AddressSheet
        '
        Me.AddressSheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressSheet.Location = New System.Drawing.Point(16, 112)
        Me.AddressSheet.Name = "AddressSheet"
        Me.AddressSheet.Size = New System.Drawing.Size(688, 168)
        Me.AddressSheet.TabIndex = 2
        '
        'SubjectLabel
        '
        Me.SubjectLabel.AutoSize = True
        Me.SubjectLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubjectLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SubjectLabel.Location = New System.Drawing.Point(16, 296)
        Me.SubjectLabel.Name = "SubjectLabel"
        Me.SubjectLabel.Size = New System.Drawing.Size(68, 13)
        Me.SubjectLabel.TabIndex = 3
        Me.SubjectLabel.Text = "件名(&T)："
        '
        'SubjectTextBox
        '
        Me.SubjectTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SubjectTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.SubjectTextBox.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.SubjectTextBox.Location = New System.Drawing.Point(96, 292)
        Me.SubjectTextBox.MaxLength = 200
        Me.SubjectTextBox.Name = "SubjectTextBox"
        Me.SubjectTextBox.Size = New System.Drawing.Size(608, 20)
        Me.SubjectTextBox.TabIndex = 4
        '
        'BodyLabel
        '
        Me.BodyLabel.AutoSize = True
        Me.BodyLabel.BackColor = System.Drawing.Color.Transparent
        Me.BodyLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BodyLabel.Location = New System.Drawing.Point(16, 324)
        Me.BodyLabel.Name = "BodyLabel"
        Me.BodyLabel.Size = New System.Drawing.Size(68, 13)
        Me.BodyLabel.TabIndex = 5
        Me.BodyLabel.Text = "本文(&B)："
        '
        'BodyTextBox
        '
        Me.BodyTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BodyTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.BodyTextBox.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BodyTextBox.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.BodyTextBox.Location = New System.Drawing.Point(16, 344)
        Me.BodyTextBox.Multiline = True
        Me.BodyTextBox.Name = "BodyTextBox"
        Me.BodyTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.BodyTextBox.Size = New System.Drawing.Size(688, 216)
        Me.BodyTextBox.TabIndex = 6
        Me.BodyTextBox.WordWrap = False
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSnd1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(720, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(672, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 63
        Me.HelpButton.Text = "？"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Location = New System.Drawing.Point(136, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(112, 40)
        Me.BtnClo1.TabIndex = 46
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BtnSnd1
        '
        Me.BtnSnd1.Location = New System.Drawing.Point(16, 8)
        Me.BtnSnd1.Name = "BtnSnd1"
        Me.BtnSnd1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSnd1.Size = New System.Drawing.Size(112, 40)
        Me.BtnSnd1.TabIndex = 45
        Me.BtnSnd1.Text = "送信(&S)"
        Me.BtnSnd1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 576)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(720, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'MailerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 642)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MailerForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.MainContainer.PerformLayout()
        CType(Me.AddressSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSnd1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents SenderLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents AddressSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents SubjectLabel As System.Windows.Forms.Label
    Friend WithEvents SubjectTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BodyLabel As System.Windows.Forms.Label
    Friend WithEvents BodyTextBox As System.Windows.Forms.TextBox
End Class
