<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShippingPrintForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShippingPrintForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.ShippingGroup = New System.Windows.Forms.GroupBox()
        Me.NumTopT = New System.Windows.Forms.NumericUpDown()
        Me.NumLftT = New System.Windows.Forms.NumericUpDown()
        Me.TakkyubinCoordLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.PdfButton = New System.Windows.Forms.Button()
        Me.PrintFlowLabel3 = New System.Windows.Forms.Label()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.PrintFlowLabel2 = New System.Windows.Forms.Label()
        Me.BtnPrt1 = New System.Windows.Forms.Button()
        Me.PrintFlowLabel1 = New System.Windows.Forms.Label()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.XtaNum1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.KindSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnX17T = New System.Windows.Forms.Button()
        Me.YuPackCoordLabel = New System.Windows.Forms.Label()
        Me.NumLftY = New System.Windows.Forms.NumericUpDown()
        Me.NumTopY = New System.Windows.Forms.NumericUpDown()
        Me.BtnX17Y = New System.Windows.Forms.Button()
        Me.MainContainer.SuspendLayout()
        Me.ShippingGroup.SuspendLayout()
        CType(Me.NumTopT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumLftT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtaNum1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KindSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumLftY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumTopY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.ShippingGroup)
        Me.MainContainer.Controls.Add(Me.HelpButton)
        Me.MainContainer.Controls.Add(Me.PdfButton)
        Me.MainContainer.Controls.Add(Me.PrintFlowLabel3)
        Me.MainContainer.Controls.Add(Me.PreviewButton)
        Me.MainContainer.Controls.Add(Me.PrintFlowLabel2)
        Me.MainContainer.Controls.Add(Me.BtnPrt1)
        Me.MainContainer.Controls.Add(Me.PrintFlowLabel1)
        Me.MainContainer.Controls.Add(Me.BtnEsc1)
        Me.MainContainer.Controls.Add(Me.XtaNum1)
        Me.MainContainer.Controls.Add(Me.KindSheet)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 16)
        Me.MainContainer.Name = "XplBak1"
        Me.MainContainer.Size = New System.Drawing.Size(560, 424)
        Me.MainContainer.TabIndex = 47
        '
        'ShippingGroup
        '
        Me.ShippingGroup.BackColor = System.Drawing.Color.Transparent
        Me.ShippingGroup.Controls.Add(Me.BtnX17Y)
        Me.ShippingGroup.Controls.Add(Me.NumTopY)
        Me.ShippingGroup.Controls.Add(Me.NumLftY)
        Me.ShippingGroup.Controls.Add(Me.YuPackCoordLabel)
        Me.ShippingGroup.Controls.Add(Me.BtnX17T)
        Me.ShippingGroup.Controls.Add(Me.NumTopT)
        Me.ShippingGroup.Controls.Add(Me.NumLftT)
        Me.ShippingGroup.Controls.Add(Me.TakkyubinCoordLabel)
        Me.ShippingGroup.ForeColor = System.Drawing.Color.White
        Me.ShippingGroup.Location = New System.Drawing.Point(184, 208)
        Me.ShippingGroup.Name = "GrpZ171"
        Me.ShippingGroup.Size = New System.Drawing.Size(176, 104)
        Me.ShippingGroup.TabIndex = 67
        Me.ShippingGroup.TabStop = False
        Me.ShippingGroup.Text = "送り状印刷"
        Me.ShippingGroup.Visible = False
        '
        'NumTopT
        '
        Me.NumTopT.Location = New System.Drawing.Point(56, 32)
        Me.NumTopT.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumTopT.Name = "NumTopT"
        Me.NumTopT.Size = New System.Drawing.Size(48, 20)
        Me.NumTopT.TabIndex = 2
        Me.NumTopT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumLftT
        '
        Me.NumLftT.Location = New System.Drawing.Point(4, 32)
        Me.NumLftT.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumLftT.Name = "NumLftT"
        Me.NumLftT.Size = New System.Drawing.Size(48, 20)
        Me.NumLftT.TabIndex = 1
        Me.NumLftT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TakkyubinCoordLabel
        '
        Me.TakkyubinCoordLabel.AutoSize = True
        Me.TakkyubinCoordLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TakkyubinCoordLabel.Location = New System.Drawing.Point(8, 16)
        Me.TakkyubinCoordLabel.Name = "LblCooT"
        Me.TakkyubinCoordLabel.Size = New System.Drawing.Size(95, 12)
        Me.TakkyubinCoordLabel.TabIndex = 0
        Me.TakkyubinCoordLabel.Text = "座標(mm) 左／上"
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(512, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 64
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'PdfButton
        '
        Me.PdfButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PdfButton.ForeColor = System.Drawing.Color.Black
        Me.PdfButton.Image = CType(resources.GetObject("BtnPdf1.Image"), System.Drawing.Image)
        Me.PdfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PdfButton.Location = New System.Drawing.Point(240, 336)
        Me.PdfButton.Name = "BtnPdf1"
        Me.PdfButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PdfButton.Size = New System.Drawing.Size(128, 40)
        Me.PdfButton.TabIndex = 5
        Me.PdfButton.Text = "ＰＤＦ出力(&F)"
        Me.PdfButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PdfButton.UseVisualStyleBackColor = True
        '
        'PrintFlowLabel3
        '
        Me.PrintFlowLabel3.BackColor = System.Drawing.Color.Maroon
        Me.PrintFlowLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrintFlowLabel3.Location = New System.Drawing.Point(236, 332)
        Me.PrintFlowLabel3.Name = "LblEnp3"
        Me.PrintFlowLabel3.Size = New System.Drawing.Size(136, 48)
        Me.PrintFlowLabel3.TabIndex = 13
        '
        'PreviewButton
        '
        Me.PreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PreviewButton.Location = New System.Drawing.Point(376, 264)
        Me.PreviewButton.Name = "BtnPrv1"
        Me.PreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PreviewButton.Size = New System.Drawing.Size(112, 48)
        Me.PreviewButton.TabIndex = 4
        Me.PreviewButton.Text = "プレビュ(&V)"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'PrintFlowLabel2
        '
        Me.PrintFlowLabel2.BackColor = System.Drawing.Color.Maroon
        Me.PrintFlowLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrintFlowLabel2.Location = New System.Drawing.Point(372, 260)
        Me.PrintFlowLabel2.Name = "LblEnp2"
        Me.PrintFlowLabel2.Size = New System.Drawing.Size(120, 56)
        Me.PrintFlowLabel2.TabIndex = 11
        '
        'BtnPrt1
        '
        Me.BtnPrt1.Image = CType(resources.GetObject("BtnPrt1.Image"), System.Drawing.Image)
        Me.BtnPrt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrt1.Location = New System.Drawing.Point(376, 208)
        Me.BtnPrt1.Name = "BtnPrt1"
        Me.BtnPrt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrt1.Size = New System.Drawing.Size(112, 48)
        Me.BtnPrt1.TabIndex = 3
        Me.BtnPrt1.Text = "印刷(&P)"
        Me.BtnPrt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrt1.UseVisualStyleBackColor = True
        '
        'PrintFlowLabel1
        '
        Me.PrintFlowLabel1.BackColor = System.Drawing.Color.Maroon
        Me.PrintFlowLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrintFlowLabel1.Location = New System.Drawing.Point(372, 204)
        Me.PrintFlowLabel1.Name = "LblEnp1"
        Me.PrintFlowLabel1.Size = New System.Drawing.Size(120, 56)
        Me.PrintFlowLabel1.TabIndex = 10
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(392, 336)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 9
        Me.BtnEsc1.Text = "取消"
        Me.BtnEsc1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEsc1.UseVisualStyleBackColor = True
        '
        'XtaNum1
        '
        Me.XtaNum1.Data = CType(resources.GetObject("XtaNum1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.XtaNum1.Location = New System.Drawing.Point(208, 24)
        Me.XtaNum1.Name = "XtaNum1"
        Me.XtaNum1.Size = New System.Drawing.Size(284, 164)
        Me.XtaNum1.TabIndex = 2
        '
        'KindSheet
        '
        Me.KindSheet.Data = CType(resources.GetObject("XtaKnd1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.KindSheet.Location = New System.Drawing.Point(24, 24)
        Me.KindSheet.Name = "XtaKnd1"
        Me.KindSheet.Size = New System.Drawing.Size(162, 282)
        Me.KindSheet.TabIndex = 1
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(0, GrapeCity.Win.Common.GradientStyle), CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 400)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(560, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'BtnX17T
        '
        Me.BtnX17T.ForeColor = System.Drawing.Color.Black
        Me.BtnX17T.Location = New System.Drawing.Point(108, 24)
        Me.BtnX17T.Name = "BtnX17T"
        Me.BtnX17T.Size = New System.Drawing.Size(64, 32)
        Me.BtnX17T.TabIndex = 66
        Me.BtnX17T.Text = "宅急便"
        Me.BtnX17T.UseVisualStyleBackColor = True
        '
        'YuPackCoordLabel
        '
        Me.YuPackCoordLabel.AutoSize = True
        Me.YuPackCoordLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.YuPackCoordLabel.Location = New System.Drawing.Point(8, 56)
        Me.YuPackCoordLabel.Name = "LblCooY"
        Me.YuPackCoordLabel.Size = New System.Drawing.Size(95, 12)
        Me.YuPackCoordLabel.TabIndex = 67
        Me.YuPackCoordLabel.Text = "座標(mm) 左／上"
        '
        'NumLftY
        '
        Me.NumLftY.Location = New System.Drawing.Point(4, 72)
        Me.NumLftY.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumLftY.Name = "NumLftY"
        Me.NumLftY.Size = New System.Drawing.Size(48, 20)
        Me.NumLftY.TabIndex = 68
        Me.NumLftY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumTopY
        '
        Me.NumTopY.Location = New System.Drawing.Point(56, 72)
        Me.NumTopY.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumTopY.Name = "NumTopY"
        Me.NumTopY.Size = New System.Drawing.Size(48, 20)
        Me.NumTopY.TabIndex = 69
        Me.NumTopY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnX17Y
        '
        Me.BtnX17Y.ForeColor = System.Drawing.Color.Black
        Me.BtnX17Y.Location = New System.Drawing.Point(108, 64)
        Me.BtnX17Y.Name = "BtnX17Y"
        Me.BtnX17Y.Size = New System.Drawing.Size(64, 32)
        Me.BtnX17Y.TabIndex = 70
        Me.BtnX17Y.Text = "ゆうパック"
        Me.BtnX17Y.UseVisualStyleBackColor = True
        '
        'ShippingPrintForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 471)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "pra1"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.ShippingGroup.ResumeLayout(False)
        Me.ShippingGroup.PerformLayout()
        CType(Me.NumTopT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumLftT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtaNum1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KindSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumLftY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumTopY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents KindSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents XtaNum1 As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents BtnPrt1 As System.Windows.Forms.Button
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents PrintFlowLabel1 As System.Windows.Forms.Label
    Friend WithEvents PrintFlowLabel2 As System.Windows.Forms.Label
    Friend WithEvents PrintFlowLabel3 As System.Windows.Forms.Label
    Friend WithEvents PdfButton As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents ShippingGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NumLftT As System.Windows.Forms.NumericUpDown
    Friend WithEvents TakkyubinCoordLabel As System.Windows.Forms.Label
    Friend WithEvents NumTopT As System.Windows.Forms.NumericUpDown
    Friend WithEvents YuPackCoordLabel As System.Windows.Forms.Label
    Friend WithEvents BtnX17T As System.Windows.Forms.Button
    Friend WithEvents BtnX17Y As System.Windows.Forms.Button
    Friend WithEvents NumTopY As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumLftY As System.Windows.Forms.NumericUpDown
End Class
