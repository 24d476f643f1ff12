<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BarcodeVerificationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BarcodeVerificationForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.BarcodeTextBox = New System.Windows.Forms.TextBox()
        Me.BarcodeLabel = New System.Windows.Forms.Label()
        Me.XtaSet1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        CType(Me.XtaSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.BarcodeTextBox)
        Me.MainContainer.Controls.Add(Me.BarcodeLabel)
        Me.MainContainer.Controls.Add(Me.XtaSet1)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(648, 232)
        Me.MainContainer.TabIndex = 48
        '
        'BarcodeTextBox
        '
        Me.BarcodeTextBox.BackColor = System.Drawing.Color.Honeydew
        Me.BarcodeTextBox.Location = New System.Drawing.Point(136, 72)
        Me.BarcodeTextBox.MaxLength = 999
        Me.BarcodeTextBox.Name = "BarcodeTextBox"
        Me.BarcodeTextBox.Size = New System.Drawing.Size(488, 20)
        Me.BarcodeTextBox.TabIndex = 1
        '
        'BarcodeLabel
        '
        Me.BarcodeLabel.AutoSize = True
        Me.BarcodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.BarcodeLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BarcodeLabel.Location = New System.Drawing.Point(16, 76)
        Me.BarcodeLabel.Name = "BarcodeLabel"
        Me.BarcodeLabel.Size = New System.Drawing.Size(117, 13)
        Me.BarcodeLabel.TabIndex = 0
        Me.BarcodeLabel.Text = "読み取りコード(&C)："
        '
        'XtaSet1
        '
        Me.XtaSet1.Data = CType(resources.GetObject("XtaSet1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaSet1.Location = New System.Drawing.Point(16, 120)
        Me.XtaSet1.Name = "XtaSet1"
        Me.XtaSet1.Size = New System.Drawing.Size(424, 66)
        Me.XtaSet1.TabIndex = 2
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(648, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(152, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(104, 40)
        Me.BtnEsc1.TabIndex = 60
        Me.BtnEsc1.Text = "取消(&X)"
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
        Me.BtnEnt1.Size = New System.Drawing.Size(128, 40)
        Me.BtnEnt1.TabIndex = 59
        Me.BtnEnt1.Text = "照合開始(&F)"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(600, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 61
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 208)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(648, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'BarcodeVerificationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 260)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BarcodeVerificationForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.MainContainer.PerformLayout()
        CType(Me.XtaSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents XtaSet1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BarcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BarcodeLabel As System.Windows.Forms.Label
End Class
