<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConditionListForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConditionListForm))
        Me.ContentContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.DataSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BtnSve1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.ContentContainer.SuspendLayout()
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContentContainer
        '
        Me.ContentContainer.Controls.Add(Me.DataSheet)
        Me.ContentContainer.Controls.Add(Me.PnlTop1)
        Me.ContentContainer.Controls.Add(Me.BottomLabel)
        Me.ContentContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), GrapeCity.Win.Common.GradientDirection.Leftup, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.ContentContainer.Location = New System.Drawing.Point(8, 8)
        Me.ContentContainer.Name = "ContentContainer"
        Me.ContentContainer.Size = New System.Drawing.Size(480, 392)
        Me.ContentContainer.TabIndex = 4
        '
        'DataSheet
        '
        Me.DataSheet.Data = CType(resources.GetObject("XtaAas1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.DataSheet.Location = New System.Drawing.Point(8, 64)
        Me.DataSheet.Name = "DataSheet"
        Me.DataSheet.Size = New System.Drawing.Size(432, 272)
        Me.DataSheet.TabIndex = 45
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Controls.Add(Me.BtnSve1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(480, 56)
        Me.PnlTop1.TabIndex = 44
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(432, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 98
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(128, 8)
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
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Down, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 368)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(480, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'ConditionListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 439)
        Me.Controls.Add(Me.ContentContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "ConditionListForm"
        Me.ShowInTaskbar = False
        Me.ContentContainer.ResumeLayout(False)
        CType(Me.DataSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContentContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents DataSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents PnlTop1 As Panel
    Friend Shadows WithEvents HelpButton As Button
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents BtnSve1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
End Class
