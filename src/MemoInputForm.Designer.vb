<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemoInputForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemoInputForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.MemoSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.TxtObo1 = New System.Windows.Forms.TextBox()
        Me.MemoInputLabel = New System.Windows.Forms.Label()
        Me.TxtObo2 = New System.Windows.Forms.TextBox()
        Me.SpareInputLabel = New System.Windows.Forms.Label()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.BtnClo1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.MemoSplitContainer.Panel1.SuspendLayout()
        Me.MemoSplitContainer.Panel2.SuspendLayout()
        Me.MemoSplitContainer.SuspendLayout()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.MemoSplitContainer)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Style7, GrapeCity.Win.Common.GradientDirection.RightToLeft, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(552, 464)
        Me.MainContainer.TabIndex = 5
        '
        'MemoSplitContainer
        '
        Me.MemoSplitContainer.BackColor = System.Drawing.Color.Transparent
        Me.MemoSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MemoSplitContainer.Location = New System.Drawing.Point(8, 64)
        Me.MemoSplitContainer.Name = "MemoSplitContainer"
        '
        'MemoSplitContainer.Panel1
        '
        Me.MemoSplitContainer.Panel1.Controls.Add(Me.TxtObo1)
        Me.MemoSplitContainer.Panel1.Controls.Add(Me.MemoInputLabel)
        '
        'MemoSplitContainer.Panel2
        '
        Me.MemoSplitContainer.Panel2.Controls.Add(Me.TxtObo2)
        Me.MemoSplitContainer.Panel2.Controls.Add(Me.SpareInputLabel)
        Me.MemoSplitContainer.Size = New System.Drawing.Size(512, 344)
        Me.MemoSplitContainer.SplitterDistance = 263
        Me.MemoSplitContainer.TabIndex = 45
        Me.MemoSplitContainer.TabStop = False
        '
        'TxtObo1
        '
        Me.TxtObo1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtObo1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtObo1.Location = New System.Drawing.Point(8, 24)
        Me.TxtObo1.Multiline = True
        Me.TxtObo1.Name = "TxtObo1"
        Me.TxtObo1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtObo1.Size = New System.Drawing.Size(238, 312)
        Me.TxtObo1.TabIndex = 8
        '
        'MemoInputLabel
        '
        Me.MemoInputLabel.AutoSize = True
        Me.MemoInputLabel.Location = New System.Drawing.Point(8, 8)
        Me.MemoInputLabel.Name = "MemoInputLabel"
        Me.MemoInputLabel.Size = New System.Drawing.Size(82, 13)
        Me.MemoInputLabel.TabIndex = 7
        Me.MemoInputLabel.Text = "覚書入力(&N)："
        '
        'TxtObo2
        '
        Me.TxtObo2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtObo2.BackColor = System.Drawing.Color.Snow
        Me.TxtObo2.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtObo2.Location = New System.Drawing.Point(8, 24)
        Me.TxtObo2.Multiline = True
        Me.TxtObo2.Name = "TxtObo2"
        Me.TxtObo2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtObo2.Size = New System.Drawing.Size(226, 312)
        Me.TxtObo2.TabIndex = 10
        '
        'SpareInputLabel
        '
        Me.SpareInputLabel.AutoSize = True
        Me.SpareInputLabel.Location = New System.Drawing.Point(8, 8)
        Me.SpareInputLabel.Name = "SpareInputLabel"
        Me.SpareInputLabel.Size = New System.Drawing.Size(81, 13)
        Me.SpareInputLabel.TabIndex = 9
        Me.SpareInputLabel.Text = "覚書予備(&E)："
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.BtnClo1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(552, 56)
        Me.PnlTop1.TabIndex = 44
        '
        'BtnClo1
        '
        Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
        Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClo1.Location = New System.Drawing.Point(16, 8)
        Me.BtnClo1.Name = "BtnClo1"
        Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
        Me.BtnClo1.TabIndex = 83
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
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Style0, GrapeCity.Win.Common.GradientDirection.BottomToTop, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 440)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(552, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'MemoInputForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 498)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "MemoInputForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.MemoSplitContainer.Panel1.ResumeLayout(False)
        Me.MemoSplitContainer.Panel1.PerformLayout()
        Me.MemoSplitContainer.Panel2.ResumeLayout(False)
        Me.MemoSplitContainer.Panel2.PerformLayout()
        Me.MemoSplitContainer.ResumeLayout(False)
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents MemoSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents TxtObo1 As System.Windows.Forms.TextBox
    Friend WithEvents MemoInputLabel As System.Windows.Forms.Label
    Friend WithEvents TxtObo2 As System.Windows.Forms.TextBox
    Friend WithEvents SpareInputLabel As System.Windows.Forms.Label
    Friend WithEvents BtnClo1 As System.Windows.Forms.Button
End Class
