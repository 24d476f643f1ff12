<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FirstRunStepTwoDialog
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
        Me.ConvertPanel = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnRef1 = New System.Windows.Forms.Button()
        Me.FolderTextBox = New System.Windows.Forms.TextBox()
        Me.FolderLabel = New System.Windows.Forms.Label()
        Me.Version3RadioButton = New System.Windows.Forms.RadioButton()
        Me.Version4RadioButton = New System.Windows.Forms.RadioButton()
        Me.ConvertLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.ConvertPanel.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.ConvertPanel)
        Me.MainContainer.Controls.Add(Me.ConvertLabel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Downward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(568, 320)
        Me.MainContainer.TabIndex = 47
        '
        'ConvertLabel
        '
        Me.ConvertLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConvertLabel.ForeColor = System.Drawing.Color.Black
        Me.ConvertLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.White, System.Drawing.Color.PaleGoldenrod)
        Me.ConvertLabel.Location = New System.Drawing.Point(16, 64)
        Me.ConvertLabel.Name = "ConvertLabel"
        Me.ConvertLabel.Size = New System.Drawing.Size(536, 72)
        Me.ConvertLabel.TabIndex = 1
        Me.ConvertLabel.Text = "旧バージョン（『顧客番 3.0』『顧客番 4.0』）のデータを、『顧客番 5.0』にコンバージョン（変換）します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　◇見出し・クラス・グループ・マスタは、旧バージョンの内容に置き換わります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　◇顧客データは、各グループに追加します"
        Me.ConvertLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Left
        Me.ConvertLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Top
        Me.ConvertLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.AutoSize
        '
        'ConvertPanel
        '
        Me.ConvertPanel.Controls.Add(Me.BtnRef1)
        Me.ConvertPanel.Controls.Add(Me.FolderTextBox)
        Me.ConvertPanel.Controls.Add(Me.FolderLabel)
        Me.ConvertPanel.Controls.Add(Me.Version3RadioButton)
        Me.ConvertPanel.Controls.Add(Me.Version4RadioButton)
        Me.ConvertPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.PathRectangular, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.ConvertPanel.Location = New System.Drawing.Point(16, 144)
        Me.ConvertPanel.Name = "ConvertPanel"
        Me.ConvertPanel.Size = New System.Drawing.Size(536, 128)
        Me.ConvertPanel.TabIndex = 2
        '
        'Version4RadioButton
        '
        Me.Version4RadioButton.AutoSize = True
        Me.Version4RadioButton.BackColor = System.Drawing.Color.Transparent
        Me.Version4RadioButton.Checked = True
        Me.Version4RadioButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Version4RadioButton.Location = New System.Drawing.Point(16, 16)
        Me.Version4RadioButton.Name = "Version4RadioButton"
        Me.Version4RadioButton.Size = New System.Drawing.Size(150, 17)
        Me.Version4RadioButton.TabIndex = 0
        Me.Version4RadioButton.TabStop = True
        Me.Version4RadioButton.Text = "『顧客番 4.0』(&4)"
        Me.Version4RadioButton.UseVisualStyleBackColor = False
        '
        'Version3RadioButton
        '
        Me.Version3RadioButton.AutoSize = True
        Me.Version3RadioButton.BackColor = System.Drawing.Color.Transparent
        Me.Version3RadioButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Version3RadioButton.Location = New System.Drawing.Point(200, 16)
        Me.Version3RadioButton.Name = "Version3RadioButton"
        Me.Version3RadioButton.Size = New System.Drawing.Size(150, 17)
        Me.Version3RadioButton.TabIndex = 1
        Me.Version3RadioButton.Text = "『顧客番 3.0』(&3)"
        Me.Version3RadioButton.UseVisualStyleBackColor = False
        '
        'FolderLabel
        '
        Me.FolderLabel.AutoSize = True
        Me.FolderLabel.BackColor = System.Drawing.Color.Transparent
        Me.FolderLabel.Location = New System.Drawing.Point(16, 52)
        Me.FolderLabel.Name = "FolderLabel"
        Me.FolderLabel.Size = New System.Drawing.Size(250, 13)
        Me.FolderLabel.TabIndex = 2
        Me.FolderLabel.Text = "旧バージョンのデータがあるフォルダ(&F)："
        '
        'FolderTextBox
        '
        Me.FolderTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.FolderTextBox.Location = New System.Drawing.Point(16, 76)
        Me.FolderTextBox.MaxLength = 260
        Me.FolderTextBox.Name = "FolderTextBox"
        Me.FolderTextBox.Size = New System.Drawing.Size(400, 20)
        Me.FolderTextBox.TabIndex = 3
        '
        'BtnRef1
        '
        Me.BtnRef1.Location = New System.Drawing.Point(424, 70)
        Me.BtnRef1.Name = "BtnRef1"
        Me.BtnRef1.Size = New System.Drawing.Size(96, 32)
        Me.BtnRef1.TabIndex = 4
        Me.BtnRef1.Text = "参照(&R)..."
        Me.BtnRef1.UseVisualStyleBackColor = True
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(568, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(520, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 63
        Me.HelpButton.Text = "？"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Location = New System.Drawing.Point(120, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 46
        Me.BtnEsc1.Text = "取消(&X)"
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Location = New System.Drawing.Point(16, 8)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEnt1.TabIndex = 45
        Me.BtnEnt1.Text = "決定(&E)"
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 296)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(568, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'FirstRunStepTwoDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 362)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FirstRunStepTwoDialog"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.ConvertPanel.ResumeLayout(False)
        Me.ConvertPanel.PerformLayout()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents ConvertLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents ConvertPanel As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents Version4RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Version3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FolderLabel As System.Windows.Forms.Label
    Friend WithEvents FolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BtnRef1 As System.Windows.Forms.Button
End Class
