<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtractionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExtractionForm))
        Me.Container = New GrapeCity.Win.Containers.GcContainer()
        Me.DataSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.MailButton = New System.Windows.Forms.Button()
        Me.BtnOut1 = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.BtnPrn1 = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.Container.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Container
        '
        Me.Container.Controls.Add(Me.DataSheet)
        Me.Container.Controls.Add(Me.PnlTop1)
        Me.Container.Controls.Add(Me.BottomLabel)
        Me.Container.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), CType(4, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.Container.Location = New System.Drawing.Point(8, 8)
        Me.Container.Name = "XplBak1"
        Me.Container.Size = New System.Drawing.Size(832, 384)
        Me.Container.TabIndex = 48
        '
        'DataSheet
        '
        Me.DataSheet.Data = CType(resources.GetObject("XtaAas1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DataSheet.Location = New System.Drawing.Point(8, 64)
        Me.DataSheet.Name = "XtaAas1"
        Me.DataSheet.Size = New System.Drawing.Size(792, 272)
        Me.DataSheet.TabIndex = 0
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.MailButton)
        Me.PnlTop1.Controls.Add(Me.BtnOut1)
        Me.PnlTop1.Controls.Add(Me.CopyButton)
        Me.PnlTop1.Controls.Add(Me.PreviewButton)
        Me.PnlTop1.Controls.Add(Me.BtnPrn1)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(832, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'MailButton
        '
        Me.MailButton.Image = CType(resources.GetObject("BtnMlx1.Image"), System.Drawing.Image)
        Me.MailButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MailButton.Location = New System.Drawing.Point(640, 8)
        Me.MailButton.Name = "BtnMlx1"
        Me.MailButton.Padding = New System.Windows.Forms.Padding(4)
        Me.MailButton.Size = New System.Drawing.Size(128, 40)
        Me.MailButton.TabIndex = 75
        Me.MailButton.Text = "独自メーラ(&M)"
        Me.MailButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MailButton.UseVisualStyleBackColor = True
        '
        'BtnOut1
        '
        Me.BtnOut1.Image = CType(resources.GetObject("BtnOut1.Image"), System.Drawing.Image)
        Me.BtnOut1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnOut1.Location = New System.Drawing.Point(512, 8)
        Me.BtnOut1.Name = "BtnOut1"
        Me.BtnOut1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnOut1.Size = New System.Drawing.Size(112, 40)
        Me.BtnOut1.TabIndex = 74
        Me.BtnOut1.Text = "出力(&O)"
        Me.BtnOut1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnOut1.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.Image = CType(resources.GetObject("BtnCpy1.Image"), System.Drawing.Image)
        Me.CopyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CopyButton.Location = New System.Drawing.Point(384, 8)
        Me.CopyButton.Name = "BtnCpy1"
        Me.CopyButton.Padding = New System.Windows.Forms.Padding(4)
        Me.CopyButton.Size = New System.Drawing.Size(112, 40)
        Me.CopyButton.TabIndex = 73
        Me.CopyButton.Text = "コピー(&C)"
        Me.CopyButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PreviewButton.Location = New System.Drawing.Point(256, 8)
        Me.PreviewButton.Name = "BtnPrv1"
        Me.PreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PreviewButton.Size = New System.Drawing.Size(112, 40)
        Me.PreviewButton.TabIndex = 72
        Me.PreviewButton.Text = "プレビュ(&V)"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'BtnPrn1
        '
        Me.BtnPrn1.Image = CType(resources.GetObject("BtnPrn1.Image"), System.Drawing.Image)
        Me.BtnPrn1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrn1.Location = New System.Drawing.Point(136, 8)
        Me.BtnPrn1.Name = "BtnPrn1"
        Me.BtnPrn1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnPrn1.Size = New System.Drawing.Size(112, 40)
        Me.BtnPrn1.TabIndex = 71
        Me.BtnPrn1.Text = "印刷(&P)"
        Me.BtnPrn1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrn1.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 65
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(784, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 76
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, CType(1, GrapeCity.Win.Common.GradientDirection), System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 360)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(832, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
        Me.BottomLabel.TextVAlign = CType(2, GrapeCity.Win.Common.TextVAlign)
        '
        'ExtractionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(877, 439)
        Me.Controls.Add(Me.Container)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "scf1"
        Me.ShowInTaskbar = False
        Me.Container.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Container As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents DataSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents BtnPrn1 As System.Windows.Forms.Button
    Friend WithEvents MailButton As System.Windows.Forms.Button
    Friend WithEvents BtnOut1 As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
End Class
