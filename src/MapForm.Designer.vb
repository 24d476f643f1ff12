<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapForm))
        Me.GradientContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.BrwMap1 = New System.Windows.Forms.WebBrowser()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.GradientContainer.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientContainer
        '
        Me.GradientContainer.Controls.Add(Me.BrwMap1)
        Me.GradientContainer.Controls.Add(Me.PnlTop1)
        Me.GradientContainer.Controls.Add(Me.BottomLabel)
        Me.GradientContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Horizontal, GrapeCity.Win.Common.GradientDirection.Center, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.GradientContainer.Location = New System.Drawing.Point(8, 8)
        Me.GradientContainer.Name = "GradientContainer"
        Me.GradientContainer.Size = New System.Drawing.Size(344, 280)
        Me.GradientContainer.TabIndex = 47
        '
        'BrwMap1
        '
        Me.BrwMap1.Location = New System.Drawing.Point(8, 64)
        Me.BrwMap1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.BrwMap1.Name = "BrwMap1"
        Me.BrwMap1.Size = New System.Drawing.Size(296, 168)
        Me.BrwMap1.TabIndex = 44
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.PreviewButton)
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(344, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'PreviewButton
        '
        Me.PreviewButton.Image = CType(resources.GetObject("BtnPrv1.Image"), System.Drawing.Image)
        Me.PreviewButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PreviewButton.Location = New System.Drawing.Point(144, 8)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Padding = New System.Windows.Forms.Padding(4)
        Me.PreviewButton.Size = New System.Drawing.Size(108, 40)
        Me.PreviewButton.TabIndex = 95
        Me.PreviewButton.Text = "プレビュ(&V)"
        Me.PreviewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 59
        Me.BtnClo1.Text = "閉じる(&X)"
        Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClo1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, GrapeCity.Win.Common.GradientDirection.Northeast, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 256)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(344, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Center
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Middle
        '
        'MapForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 328)
        Me.Controls.Add(Me.GradientContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "MapForm"
        Me.ShowInTaskbar = False
        Me.GradientContainer.ResumeLayout(False)
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents BrwMap1 As System.Windows.Forms.WebBrowser
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
End Class
