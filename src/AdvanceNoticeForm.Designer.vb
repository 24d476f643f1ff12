<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvanceNoticeForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvanceNoticeForm))
        Me.ContentContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.CustomerSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.LoadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ContentContainer.SuspendLayout()
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        'ContentContainer
        Me.ContentContainer.Controls.Add(Me.CustomerSheet)
        Me.ContentContainer.Controls.Add(Me.PnlTop1)
        Me.ContentContainer.Controls.Add(Me.BottomLabel)
        Me.ContentContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.GradientToRight, GrapeCity.Win.Common.GradientDirection.RightToLeft, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.ContentContainer.Location = New System.Drawing.Point(8, 8)
        Me.ContentContainer.Name = "ContentContainer"
        Me.ContentContainer.Size = New System.Drawing.Size(720, 400)
        Me.ContentContainer.TabIndex = 48
        'CustomerSheet
        Me.CustomerSheet.Data = CType(resources.GetObject("XtaAas1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CustomerSheet.Location = New System.Drawing.Point(16, 72)
        Me.CustomerSheet.Name = "CustomerSheet"
        Me.CustomerSheet.Size = New System.Drawing.Size(672, 272)
        Me.CustomerSheet.TabIndex = 44
        'PnlTop1
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.NoticeLabel)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(720, 56)
        Me.PnlTop1.TabIndex = 43
        'NoticeLabel
        Me.NoticeLabel.AutoSize = True
        Me.NoticeLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NoticeLabel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NoticeLabel.Location = New System.Drawing.Point(152, 8)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.Size = New System.Drawing.Size(406, 38)
        Me.NoticeLabel.TabIndex = 58
        Me.NoticeLabel.Text = "注意： 数値書式等は、単純化しています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "またクラス機能が有効な場合は、表示見出しが異なる可能性がありま" & _
            "す。"
        'HelpButton
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(672, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 57
        Me.HelpButton.UseVisualStyleBackColor = True
        'BtnClo1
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
        'BottomLabel
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.GradientToCenterVertical, GrapeCity.Win.Common.GradientDirection.CenterToTopBottom, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 376)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(720, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Center
        'AdvanceNoticeForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 432)
        Me.Controls.Add(Me.ContentContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "AdvanceNoticeForm"
        Me.ShowInTaskbar = False
        Me.ContentContainer.ResumeLayout(False)
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.PnlTop1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContentContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents CustomerSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents LoadTimer As System.Windows.Forms.Timer
End Class
