<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConditionSearchForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConditionSearchForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.DataSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.LblMsg1 = New System.Windows.Forms.Label()
        Me.ReleaseButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnExe1 = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.DataSheet)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.MidToEdge, GrapeCity.Win.Common.GradientDirection.Center, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "XplBak1"
        Me.MainContainer.Size = New System.Drawing.Size(768, 568)
        Me.MainContainer.TabIndex = 47
        '
        'DataSheet
        '
        Me.DataSheet.Data = CType(resources.GetObject("XtaSch1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DataSheet.Location = New System.Drawing.Point(16, 64)
        Me.DataSheet.Name = "XtaSch1"
        Me.DataSheet.Size = New System.Drawing.Size(736, 468)
        Me.DataSheet.TabIndex = 0
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.LblMsg1)
        Me.PnlTop1.Controls.Add(Me.ReleaseButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnExe1)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(768, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'LblMsg1
        '
        Me.LblMsg1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMsg1.BackColor = System.Drawing.Color.LavenderBlush
        Me.LblMsg1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblMsg1.ForeColor = System.Drawing.Color.Maroon
        Me.LblMsg1.Location = New System.Drawing.Point(488, 16)
        Me.LblMsg1.Name = "LblMsg1"
        Me.LblMsg1.Size = New System.Drawing.Size(208, 24)
        Me.LblMsg1.TabIndex = 68
        Me.LblMsg1.Text = "条件検索を実行／解除中です・・・"
        Me.LblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblMsg1.Visible = False
        '
        'ReleaseButton
        '
        Me.ReleaseButton.Location = New System.Drawing.Point(320, 16)
        Me.ReleaseButton.Name = "BtnRls1"
        Me.ReleaseButton.Padding = New System.Windows.Forms.Padding(4)
        Me.ReleaseButton.Size = New System.Drawing.Size(140, 32)
        Me.ReleaseButton.TabIndex = 66
        Me.ReleaseButton.Text = "条件検索解除(&R)"
        Me.ReleaseButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(184, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 65
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BtnExe1
        '
        Me.BtnExe1.Image = CType(resources.GetObject("BtnExe1.Image"), System.Drawing.Image)
        Me.BtnExe1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExe1.Location = New System.Drawing.Point(16, 8)
        Me.BtnExe1.Name = "BtnExe1"
        Me.BtnExe1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnExe1.Size = New System.Drawing.Size(152, 40)
        Me.BtnExe1.TabIndex = 64
        Me.BtnExe1.Text = "条件検索実行(&S)"
        Me.BtnExe1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExe1.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(720, 8)
        Me.HelpButton.Name = "BtnHlp1"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 67
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.VerticalCenter, GrapeCity.Win.Common.GradientDirection.Left, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 544)
        Me.BottomLabel.Name = "XlbBtm1"
        Me.BottomLabel.Size = New System.Drawing.Size(768, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'ConditionSearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 601)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sch1"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents DataSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnExe1 As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents ReleaseButton As System.Windows.Forms.Button
    Friend WithEvents LblMsg1 As System.Windows.Forms.Label
End Class
