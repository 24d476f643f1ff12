<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemMoveForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemMoveForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.ItemSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.NoticeLabel = New System.Windows.Forms.Label()
        Me.MasterCheck = New System.Windows.Forms.CheckBox()
        Me.ClassGroup = New System.Windows.Forms.GroupBox()
        Me.BtnChg1 = New System.Windows.Forms.Button()
        Me.ClassLabel = New System.Windows.Forms.Label()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.MainContainer.SuspendLayout
        CType(Me.ItemSheet,System.ComponentModel.ISupportInitialize).BeginInit
        Me.PnlTop1.SuspendLayout
        Me.ClassGroup.SuspendLayout
        Me.SuspendLayout
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.ItemSheet)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.HorizontalVertical, GrapeCity.Win.Common.GradientDirection.BottomRight, System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer)), System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(928, 680)
        Me.MainContainer.TabIndex = 3
        '
        'ItemSheet
        '
        Me.ItemSheet.Data = CType(resources.GetObject("XtaHdm1.Data"),GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.ItemSheet.Location = New System.Drawing.Point(8, 136)
        Me.ItemSheet.Name = "ItemSheet"
        Me.ItemSheet.Size = New System.Drawing.Size(912, 512)
        Me.ItemSheet.TabIndex = 45
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Controls.Add(Me.NoticeLabel)
        Me.PnlTop1.Controls.Add(Me.MasterCheck)
        Me.PnlTop1.Controls.Add(Me.ClassGroup)
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(928, 128)
        Me.PnlTop1.TabIndex = 44
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.NoticeLabel.BackColor = System.Drawing.Color.SaddleBrown
        Me.NoticeLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NoticeLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.NoticeLabel.ForeColor = System.Drawing.Color.White
        Me.NoticeLabel.Location = New System.Drawing.Point(16, 72)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.Size = New System.Drawing.Size(896, 48)
        Me.NoticeLabel.TabIndex = 99
        Me.NoticeLabel.Text = "注意： 項目移動処理中は、他のＰＣが稼働していないことを必ずご確認ください。"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)&"もしＰＣ稼働中に項目移動処理しますと、データ矛盾が発生するだけでなく、ＤＢファ"& _ 
    "イルが壊れる可能性もございます。"
        Me.NoticeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MasterCheck
        '
        Me.MasterCheck.AutoSize = true
        Me.MasterCheck.Checked = true
        Me.MasterCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MasterCheck.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.MasterCheck.Location = New System.Drawing.Point(256, 32)
        Me.MasterCheck.Name = "MasterCheck"
        Me.MasterCheck.Size = New System.Drawing.Size(151, 19)
        Me.MasterCheck.TabIndex = 43
        Me.MasterCheck.Text = "マスタの項目移動(&M)"
        Me.MasterCheck.UseVisualStyleBackColor = true
        '
        'ClassGroup
        '
        Me.ClassGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ClassGroup.Controls.Add(Me.BtnChg1)
        Me.ClassGroup.Controls.Add(Me.ClassLabel)
        Me.ClassGroup.Location = New System.Drawing.Point(424, 8)
        Me.ClassGroup.Name = "ClassGroup"
        Me.ClassGroup.Size = New System.Drawing.Size(440, 56)
        Me.ClassGroup.TabIndex = 60
        Me.ClassGroup.TabStop = false
        Me.ClassGroup.Text = "クラス"
        '
        'BtnChg1
        '
        Me.BtnChg1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnChg1.Image = CType(resources.GetObject("BtnChg1.Image"),System.Drawing.Image)
        Me.BtnChg1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnChg1.Location = New System.Drawing.Point(320, 12)
        Me.BtnChg1.Name = "BtnChg1"
        Me.BtnChg1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnChg1.Size = New System.Drawing.Size(104, 40)
        Me.BtnChg1.TabIndex = 95
        Me.BtnChg1.Text = "変更(&L)"
        Me.BtnChg1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnChg1.UseVisualStyleBackColor = true
        '
        'ClassLabel
        '
        Me.ClassLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ClassLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClassLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ClassLabel.ForeColor = System.Drawing.Color.Black
        Me.ClassLabel.Location = New System.Drawing.Point(16, 24)
        Me.ClassLabel.Name = "ClassLabel"
        Me.ClassLabel.Size = New System.Drawing.Size(304, 20)
        Me.ClassLabel.TabIndex = 2
        Me.ClassLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"),System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(880, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 98
        Me.HelpButton.UseVisualStyleBackColor = true
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"),System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(128, 16)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 42
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = true
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.[None], GrapeCity.Win.Common.GradientDirection.Horizontal, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 656)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(928, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Far
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Far
        '
        'BtnEnt1
        '
        Me.BtnEnt1.Image = CType(resources.GetObject("BtnEnt1.Image"),System.Drawing.Image)
        Me.BtnEnt1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEnt1.Location = New System.Drawing.Point(8, 16)
        Me.BtnEnt1.Name = "BtnEnt1"
        Me.BtnEnt1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEnt1.Size = New System.Drawing.Size(104, 40)
        Me.BtnEnt1.TabIndex = 41
        Me.BtnEnt1.Text = "決定(&O)"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = true
        '
        'ItemMoveForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(969, 695)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MinimizeBox = false
        Me.Name = "ItemMoveForm"
        Me.ShowInTaskbar = false
        Me.MainContainer.ResumeLayout(false)
        CType(Me.ItemSheet,System.ComponentModel.ISupportInitialize).EndInit
        Me.PnlTop1.ResumeLayout(false)
        Me.PnlTop1.PerformLayout
        Me.ClassGroup.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents MasterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ClassGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BtnChg1 As System.Windows.Forms.Button
    Friend WithEvents ClassLabel As System.Windows.Forms.Label
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents ItemSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
End Class
