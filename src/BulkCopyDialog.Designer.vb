<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BulkCopyDialog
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
        Me.BarcodePanel = New GrapeCity.Win.Containers.GcContainer()
        Me.EmptyOnlyCheckBox = New System.Windows.Forms.CheckBox()
        Me.SourceComboBox = New System.Windows.Forms.ComboBox()
        Me.CopyRadioButton = New System.Windows.Forms.RadioButton()
        Me.DigitsNumeric = New System.Windows.Forms.NumericUpDown()
        Me.DigitsLabel = New System.Windows.Forms.Label()
        Me.StartNumeric = New System.Windows.Forms.NumericUpDown()
        Me.StartLabel = New System.Windows.Forms.Label()
        Me.NumberRadioButton = New System.Windows.Forms.RadioButton()
        Me.BarcodeLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.BarcodePanel.SuspendLayout()
        CType(Me.DigitsNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.BarcodePanel)
        Me.MainContainer.Controls.Add(Me.BarcodeLabel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Downward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(520, 336)
        Me.MainContainer.TabIndex = 47
        '
        'BarcodePanel
        '
        Me.BarcodePanel.Controls.Add(Me.EmptyOnlyCheckBox)
        Me.BarcodePanel.Controls.Add(Me.SourceComboBox)
        Me.BarcodePanel.Controls.Add(Me.CopyRadioButton)
        Me.BarcodePanel.Controls.Add(Me.DigitsNumeric)
        Me.BarcodePanel.Controls.Add(Me.DigitsLabel)
        Me.BarcodePanel.Controls.Add(Me.StartNumeric)
        Me.BarcodePanel.Controls.Add(Me.StartLabel)
        Me.BarcodePanel.Controls.Add(Me.NumberRadioButton)
        Me.BarcodePanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.PathRectangular, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.BarcodePanel.Location = New System.Drawing.Point(16, 112)
        Me.BarcodePanel.Name = "BarcodePanel"
        Me.BarcodePanel.Size = New System.Drawing.Size(488, 176)
        Me.BarcodePanel.TabIndex = 2
        '
        'NumberRadioButton
        '
        Me.NumberRadioButton.AutoSize = True
        Me.NumberRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.NumberRadioButton.Checked = True
        Me.NumberRadioButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumberRadioButton.Location = New System.Drawing.Point(16, 16)
        Me.NumberRadioButton.Name = "NumberRadioButton"
        Me.NumberRadioButton.Size = New System.Drawing.Size(156, 17)
        Me.NumberRadioButton.TabIndex = 0
        Me.NumberRadioButton.TabStop = True
        Me.NumberRadioButton.Text = "連番で発行する(&N)"
        Me.NumberRadioButton.UseVisualStyleBackColor = False
        '
        'StartLabel
        '
        Me.StartLabel.AutoSize = True
        Me.StartLabel.BackColor = System.Drawing.Color.Transparent
        Me.StartLabel.Location = New System.Drawing.Point(40, 46)
        Me.StartLabel.Name = "StartLabel"
        Me.StartLabel.Size = New System.Drawing.Size(96, 13)
        Me.StartLabel.TabIndex = 1
        Me.StartLabel.Text = "開始番号(&S)："
        '
        'StartNumeric
        '
        Me.StartNumeric.BackColor = System.Drawing.Color.Honeydew
        Me.StartNumeric.Location = New System.Drawing.Point(144, 42)
        Me.StartNumeric.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.StartNumeric.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.StartNumeric.Name = "StartNumeric"
        Me.StartNumeric.Size = New System.Drawing.Size(120, 20)
        Me.StartNumeric.TabIndex = 2
        Me.StartNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DigitsLabel
        '
        Me.DigitsLabel.AutoSize = True
        Me.DigitsLabel.BackColor = System.Drawing.Color.Transparent
        Me.DigitsLabel.Location = New System.Drawing.Point(288, 46)
        Me.DigitsLabel.Name = "DigitsLabel"
        Me.DigitsLabel.Size = New System.Drawing.Size(70, 13)
        Me.DigitsLabel.TabIndex = 3
        Me.DigitsLabel.Text = "桁数(&D)："
        '
        'DigitsNumeric
        '
        Me.DigitsNumeric.BackColor = System.Drawing.Color.Honeydew
        Me.DigitsNumeric.Location = New System.Drawing.Point(368, 42)
        Me.DigitsNumeric.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.DigitsNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DigitsNumeric.Name = "DigitsNumeric"
        Me.DigitsNumeric.Size = New System.Drawing.Size(56, 20)
        Me.DigitsNumeric.TabIndex = 4
        Me.DigitsNumeric.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'CopyRadioButton
        '
        Me.CopyRadioButton.AutoSize = True
        Me.CopyRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.CopyRadioButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CopyRadioButton.Location = New System.Drawing.Point(16, 80)
        Me.CopyRadioButton.Name = "CopyRadioButton"
        Me.CopyRadioButton.Size = New System.Drawing.Size(205, 17)
        Me.CopyRadioButton.TabIndex = 5
        Me.CopyRadioButton.Text = "他の項目からコピーする(&C)"
        Me.CopyRadioButton.UseVisualStyleBackColor = False
        '
        'SourceComboBox
        '
        Me.SourceComboBox.BackColor = System.Drawing.Color.Honeydew
        Me.SourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SourceComboBox.FormattingEnabled = True
        Me.SourceComboBox.Location = New System.Drawing.Point(144, 106)
        Me.SourceComboBox.MaxDropDownItems = 20
        Me.SourceComboBox.Name = "SourceComboBox"
        Me.SourceComboBox.Size = New System.Drawing.Size(280, 21)
        Me.SourceComboBox.TabIndex = 6
        '
        'EmptyOnlyCheckBox
        '
        Me.EmptyOnlyCheckBox.AutoSize = True
        Me.EmptyOnlyCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.EmptyOnlyCheckBox.Checked = True
        Me.EmptyOnlyCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EmptyOnlyCheckBox.Location = New System.Drawing.Point(16, 144)
        Me.EmptyOnlyCheckBox.Name = "EmptyOnlyCheckBox"
        Me.EmptyOnlyCheckBox.Size = New System.Drawing.Size(236, 17)
        Me.EmptyOnlyCheckBox.TabIndex = 7
        Me.EmptyOnlyCheckBox.Text = "バーコード未入力の顧客だけに設定する(&B)"
        Me.EmptyOnlyCheckBox.UseVisualStyleBackColor = False
        '
        'BarcodeLabel
        '
        Me.BarcodeLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BarcodeLabel.ForeColor = System.Drawing.Color.Black
        Me.BarcodeLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.White, System.Drawing.Color.PaleGoldenrod)
        Me.BarcodeLabel.Location = New System.Drawing.Point(16, 64)
        Me.BarcodeLabel.Name = "BarcodeLabel"
        Me.BarcodeLabel.Size = New System.Drawing.Size(488, 40)
        Me.BarcodeLabel.TabIndex = 1
        Me.BarcodeLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Left
        Me.BarcodeLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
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
        Me.PnlTop1.Size = New System.Drawing.Size(520, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(472, 8)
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
        Me.BottomLabel.Location = New System.Drawing.Point(0, 312)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(520, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'BulkCopyDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 378)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BulkCopyDialog"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.BarcodePanel.ResumeLayout(False)
        Me.BarcodePanel.PerformLayout()
        CType(Me.DigitsNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BarcodeLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BarcodePanel As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents NumberRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents StartLabel As System.Windows.Forms.Label
    Friend WithEvents StartNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents DigitsLabel As System.Windows.Forms.Label
    Friend WithEvents DigitsNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents CopyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents EmptyOnlyCheckBox As System.Windows.Forms.CheckBox
End Class
