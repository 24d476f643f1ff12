<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductKeyForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductKeyForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnSit1 = New System.Windows.Forms.Button()
        Me.InstructionLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.InputContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.PackageInfoLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.TxtApn1 = New System.Windows.Forms.TextBox()
        Me.ProductNumberLabel = New System.Windows.Forms.Label()
        Me.PicIco1 = New System.Windows.Forms.PictureBox()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.MainContainer.SuspendLayout()
        Me.InputContainer.SuspendLayout()
        CType(Me.PicIco1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.BtnSit1)
        Me.MainContainer.Controls.Add(Me.InstructionLabel)
        Me.MainContainer.Controls.Add(Me.InputContainer)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, Short), CType(4, Short), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(16, 16)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(552, 432)
        Me.MainContainer.TabIndex = 49
        '
        'BtnSit1
        '
        Me.BtnSit1.Image = CType(resources.GetObject("BtnSit1.Image"), System.Drawing.Image)
        Me.BtnSit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit1.Location = New System.Drawing.Point(392, 344)
        Me.BtnSit1.Name = "BtnSit1"
        Me.BtnSit1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit1.Size = New System.Drawing.Size(128, 40)
        Me.BtnSit1.TabIndex = 2
        Me.BtnSit1.Text = "サイト表示(&S)"
        Me.BtnSit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit1.UseVisualStyleBackColor = True
        '
        'InstructionLabel
        '
        Me.InstructionLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InstructionLabel.ForeColor = System.Drawing.Color.White
        Me.InstructionLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, Short), CType(0, Short), System.Drawing.Color.DarkGreen, System.Drawing.Color.Black)
        Me.InstructionLabel.Location = New System.Drawing.Point(16, 256)
        Me.InstructionLabel.Name = "InstructionLabel"
        Me.InstructionLabel.Size = New System.Drawing.Size(520, 152)
        Me.InstructionLabel.TabIndex = 1
        Me.InstructionLabel.Text = "　正しい製品番号でない場合、登録されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　同ウインドウは、正しい製品番号が登録されるまで起動時に表示されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　正規ユー" & _
            "ザ様で、製品番号がわからない場合は、（右の）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "［サイト表示］をクリックし、お問い合わせページより" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "弊社にお問い合わせください。"
        Me.InstructionLabel.TextHAlign = CType(1, GrapeCity.Win.Common.TextHAlign)
        Me.InstructionLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        Me.InstructionLabel.WrapMode = CType(2, GrapeCity.Win.Common.TextWrapMode)
        '
        'InputContainer
        '
        Me.InputContainer.Controls.Add(Me.PackageInfoLabel)
        Me.InputContainer.Controls.Add(Me.TxtApn1)
        Me.InputContainer.Controls.Add(Me.ProductNumberLabel)
        Me.InputContainer.Controls.Add(Me.PicIco1)
        Me.InputContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, Short), CType(0, Short), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.InputContainer.Location = New System.Drawing.Point(16, 56)
        Me.InputContainer.Name = "InputContainer"
        Me.InputContainer.Size = New System.Drawing.Size(520, 176)
        Me.InputContainer.TabIndex = 0
        '
        'PackageInfoLabel
        '
        Me.PackageInfoLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PackageInfoLabel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PackageInfoLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, Short), CType(0, Short), System.Drawing.Color.White, System.Drawing.Color.MediumAquamarine)
        Me.PackageInfoLabel.Location = New System.Drawing.Point(48, 96)
        Me.PackageInfoLabel.Name = "PackageInfoLabel"
        Me.PackageInfoLabel.Size = New System.Drawing.Size(424, 56)
        Me.PackageInfoLabel.TabIndex = 59
        Me.PackageInfoLabel.Text = "◆パッケージソフト：    メディアのラベル面に記述 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "◆ダウンロード" & _
            "ソフト： ご購入後オンラインで通知 "
        Me.PackageInfoLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.PackageInfoLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        Me.PackageInfoLabel.WrapMode = CType(2, GrapeCity.Win.Common.TextWrapMode)
        '
        'TxtApn1
        '
        Me.TxtApn1.Location = New System.Drawing.Point(120, 48)
        Me.TxtApn1.Name = "TxtApn1"
        Me.TxtApn1.Size = New System.Drawing.Size(352, 20)
        Me.TxtApn1.TabIndex = 57
        '
        'ProductNumberLabel
        '
        Me.ProductNumberLabel.AutoSize = True
        Me.ProductNumberLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProductNumberLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProductNumberLabel.ForeColor = System.Drawing.Color.White
        Me.ProductNumberLabel.Location = New System.Drawing.Point(120, 24)
        Me.ProductNumberLabel.Name = "ProductNumberLabel"
        Me.ProductNumberLabel.Size = New System.Drawing.Size(95, 20)
        Me.ProductNumberLabel.TabIndex = 56
        Me.ProductNumberLabel.Text = "製品番号(&A)："
        '
        'PicIco1
        '
        Me.PicIco1.Image = CType(resources.GetObject("PicIco1.Image"), System.Drawing.Image)
        Me.PicIco1.Location = New System.Drawing.Point(48, 24)
        Me.PicIco1.Name = "PicIco1"
        Me.PicIco1.Size = New System.Drawing.Size(48, 48)
        Me.PicIco1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicIco1.TabIndex = 55
        Me.PicIco1.TabStop = False
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Controls.Add(Me.LogoPicture)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(552, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnClo1
        '
        Me.BtnClo1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(128, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(96, 40)
        Me.BtnClo1.TabIndex = 56
        Me.BtnClo1.Text = "閉じる"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Image = CType(resources.GetObject("BtnEnt1.Image"), System.Drawing.Image)
        Me.BtnEnt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnt1.Location = New System.Drawing.Point(16, 8)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEnt1.TabIndex = 55
        Me.BtnEnt1.Text = "決定"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'LogoPicture
        '
        Me.LogoPicture.Image = CType(resources.GetObject("LogoPicture.Image"), System.Drawing.Image)
        Me.LogoPicture.Location = New System.Drawing.Point(456, 8)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Size = New System.Drawing.Size(81, 38)
        Me.LogoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LogoPicture.TabIndex = 52
        Me.LogoPicture.TabStop = False
        '
        'ProductKeyForm
        '
        Me.AcceptButton = Me.BtnEnt1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClo1
        Me.ClientSize = New System.Drawing.Size(593, 487)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProductKeyForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.InputContainer.ResumeLayout(False)
        Me.InputContainer.PerformLayout()
        CType(Me.PicIco1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        CType(Me.LogoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents InputContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PicIco1 As System.Windows.Forms.PictureBox
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents LogoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TxtApn1 As System.Windows.Forms.TextBox
    Friend WithEvents ProductNumberLabel As System.Windows.Forms.Label
    Friend WithEvents PackageInfoLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents InstructionLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnSit1 As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
End Class
