<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DepositListForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DepositListForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer
        Me.GridSheet = New GrapeCity.Win.ElTabelleSheet.Sheet
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel
        Me.PnlTop1 = New System.Windows.Forms.Panel
        Me.MarkEndButton = New System.Windows.Forms.Button
        Me.MarkStartButton = New System.Windows.Forms.Button
        Me.BtnFnd1 = New System.Windows.Forms.Button
        Me.TxtFnd1 = New System.Windows.Forms.TextBox
        Me.BtnSrt1 = New System.Windows.Forms.Button
        Me.SortComboBox = New System.Windows.Forms.ComboBox
        Me.BtnPrn1 = New System.Windows.Forms.Button
        Me.BtnChk1 = New System.Windows.Forms.Button
        Me.BtnOff1 = New System.Windows.Forms.Button
        Me.BtnOnn1 = New System.Windows.Forms.Button
        Me.BtnAll1 = New System.Windows.Forms.Button
        Me.BtnClo1 = New System.Windows.Forms.Button
        Me.BtnSve1 = New System.Windows.Forms.Button
        Me.MainContainer.SuspendLayout()
        CType(Me.GridSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.GridSheet)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Diamond, GrapeCity.Win.Common.GradientDirection.Center, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(1152, 392)
        Me.MainContainer.TabIndex = 4
        '
        'GridSheet
        '
        Me.GridSheet.Data = CType(resources.GetObject("XtaEdt1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.GridSheet.Location = New System.Drawing.Point(8, 64)
        Me.GridSheet.Name = "GridSheet"
        Me.GridSheet.Size = New System.Drawing.Size(1128, 272)
        Me.GridSheet.TabIndex = 47
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Normal, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 368)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(1152, 24)
        Me.BottomLabel.TabIndex = 46
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.MarkEndButton)
        Me.PnlTop1.Controls.Add(Me.MarkStartButton)
        Me.PnlTop1.Controls.Add(Me.BtnFnd1)
        Me.PnlTop1.Controls.Add(Me.TxtFnd1)
        Me.PnlTop1.Controls.Add(Me.BtnSrt1)
        Me.PnlTop1.Controls.Add(Me.SortComboBox)
        Me.PnlTop1.Controls.Add(Me.BtnPrn1)
        Me.PnlTop1.Controls.Add(Me.BtnChk1)
        Me.PnlTop1.Controls.Add(Me.BtnOff1)
        Me.PnlTop1.Controls.Add(Me.BtnOnn1)
        Me.PnlTop1.Controls.Add(Me.BtnAll1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(1152, 56)
        Me.PnlTop1.TabIndex = 44
        '
        'MarkEndButton
        '
        Me.MarkEndButton.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MarkEndButton.Location = New System.Drawing.Point(1032, 28)
        Me.MarkEndButton.Name = "MarkEndButton"
        Me.MarkEndButton.Size = New System.Drawing.Size(96, 24)
        Me.MarkEndButton.TabIndex = 64
        Me.MarkEndButton.Text = "マーク編集終了"
        Me.MarkEndButton.UseVisualStyleBackColor = True
        '
        'MarkStartButton
        '
        Me.MarkStartButton.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MarkStartButton.Location = New System.Drawing.Point(1032, 4)
        Me.MarkStartButton.Name = "MarkStartButton"
        Me.MarkStartButton.Size = New System.Drawing.Size(96, 24)
        Me.MarkStartButton.TabIndex = 63
        Me.MarkStartButton.Text = "マーク編集開始"
        Me.MarkStartButton.UseVisualStyleBackColor = True
        '
        'BtnFnd1
        '
        Me.BtnFnd1.Location = New System.Drawing.Point(968, 16)
        Me.BtnFnd1.Name = "BtnFnd1"
        Me.BtnFnd1.Size = New System.Drawing.Size(56, 32)
        Me.BtnFnd1.TabIndex = 62
        Me.BtnFnd1.Text = "検索"
        Me.BtnFnd1.UseVisualStyleBackColor = True
        '
        'TxtFnd1
        '
        Me.TxtFnd1.Location = New System.Drawing.Point(832, 24)
        Me.TxtFnd1.Name = "TxtFnd1"
        Me.TxtFnd1.Size = New System.Drawing.Size(136, 20)
        Me.TxtFnd1.TabIndex = 61
        '
        'BtnSrt1
        '
        Me.BtnSrt1.Location = New System.Drawing.Point(744, 16)
        Me.BtnSrt1.Name = "BtnSrt1"
        Me.BtnSrt1.Size = New System.Drawing.Size(80, 32)
        Me.BtnSrt1.TabIndex = 57
        Me.BtnSrt1.Text = "並べ替え"
        Me.BtnSrt1.UseVisualStyleBackColor = True
        '
        'SortComboBox
        '
        Me.SortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortComboBox.FormattingEnabled = True
        Me.SortComboBox.Items.AddRange(New Object() {"＜新規作成順＞ 昇順", "＜新規作成順＞ 降順", "加入者番号 昇順", "加入者番号 降順", "入会日 昇順", "入会日 降順", "状況 昇順", "状況 降順"})
        Me.SortComboBox.Location = New System.Drawing.Point(592, 24)
        Me.SortComboBox.Name = "SortComboBox"
        Me.SortComboBox.Size = New System.Drawing.Size(152, 21)
        Me.SortComboBox.TabIndex = 56
        '
        'BtnPrn1
        '
        Me.BtnPrn1.Location = New System.Drawing.Point(504, 16)
        Me.BtnPrn1.Name = "BtnPrn1"
        Me.BtnPrn1.Size = New System.Drawing.Size(80, 32)
        Me.BtnPrn1.TabIndex = 55
        Me.BtnPrn1.Text = "簡易印刷"
        Me.BtnPrn1.UseVisualStyleBackColor = True
        '
        'BtnChk1
        '
        Me.BtnChk1.Location = New System.Drawing.Point(408, 16)
        Me.BtnChk1.Name = "BtnChk1"
        Me.BtnChk1.Size = New System.Drawing.Size(88, 32)
        Me.BtnChk1.TabIndex = 54
        Me.BtnChk1.Text = "選択分処理"
        Me.BtnChk1.UseVisualStyleBackColor = True
        '
        'BtnOff1
        '
        Me.BtnOff1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOff1.Location = New System.Drawing.Point(324, 28)
        Me.BtnOff1.Name = "BtnOff1"
        Me.BtnOff1.Size = New System.Drawing.Size(80, 24)
        Me.BtnOff1.TabIndex = 53
        Me.BtnOff1.Text = "全チェックオフ"
        Me.BtnOff1.UseVisualStyleBackColor = True
        '
        'BtnOnn1
        '
        Me.BtnOnn1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOnn1.Location = New System.Drawing.Point(324, 4)
        Me.BtnOnn1.Name = "BtnOnn1"
        Me.BtnOnn1.Size = New System.Drawing.Size(80, 24)
        Me.BtnOnn1.TabIndex = 52
        Me.BtnOnn1.Text = "全チェックオン"
        Me.BtnOnn1.UseVisualStyleBackColor = True
        '
        'BtnAll1
        '
        Me.BtnAll1.Location = New System.Drawing.Point(240, 16)
        Me.BtnAll1.Name = "BtnAll1"
        Me.BtnAll1.Size = New System.Drawing.Size(80, 32)
        Me.BtnAll1.TabIndex = 43
        Me.BtnAll1.Text = "全体処理"
        Me.BtnAll1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(120, 8)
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
        'DepositListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1175, 500)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "DepositListForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        CType(Me.GridSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents BtnAll1 As System.Windows.Forms.Button
    Friend WithEvents BtnSrt1 As System.Windows.Forms.Button
    Friend WithEvents SortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BtnPrn1 As System.Windows.Forms.Button
    Friend WithEvents BtnChk1 As System.Windows.Forms.Button
    Friend WithEvents BtnOff1 As System.Windows.Forms.Button
    Friend WithEvents BtnOnn1 As System.Windows.Forms.Button
    Friend WithEvents GridSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnFnd1 As System.Windows.Forms.Button
    Friend WithEvents TxtFnd1 As System.Windows.Forms.TextBox
    Friend WithEvents MarkEndButton As System.Windows.Forms.Button
    Friend WithEvents MarkStartButton As System.Windows.Forms.Button
End Class
