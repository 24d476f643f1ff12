<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServiceCodeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ServiceCodeForm))
        Me.MainContainer = New GrapeCity.Win.Containers.GcContainer()
        Me.CustomerPanel = New GrapeCity.Win.Containers.GcContainer()
        Me.BtnSit1 = New System.Windows.Forms.Button()
        Me.CustomerLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.CustomerSheet = New GrapeCity.Win.ElTabelleSheet.Sheet()
        Me.XlbExp1 = New GrapeCity.Win.Buttons.GcLabel()
        Me.PnlTop1 = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BtnEsc1 = New System.Windows.Forms.Button()
        Me.BtnEnt1 = New System.Windows.Forms.Button()
        Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
        Me.MainContainer.SuspendLayout()
        Me.CustomerPanel.SuspendLayout()
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTop1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        Me.MainContainer.Controls.Add(Me.CustomerPanel)
        Me.MainContainer.Controls.Add(Me.XlbExp1)
        Me.MainContainer.Controls.Add(Me.PnlTop1)
        Me.MainContainer.Controls.Add(Me.BottomLabel)
        Me.MainContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Vertical, GrapeCity.Win.Common.GradientDirection.Downward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.MainContainer.Location = New System.Drawing.Point(8, 8)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(568, 432)
        Me.MainContainer.TabIndex = 47
        '
        'CustomerPanel
        '
        Me.CustomerPanel.Controls.Add(Me.BtnSit1)
        Me.CustomerPanel.Controls.Add(Me.CustomerLabel)
        Me.CustomerPanel.Controls.Add(Me.CustomerSheet)
        Me.CustomerPanel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.PathRectangular, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
        Me.CustomerPanel.Location = New System.Drawing.Point(16, 56)
        Me.CustomerPanel.Name = "CustomerPanel"
        Me.CustomerPanel.Size = New System.Drawing.Size(536, 256)
        Me.CustomerPanel.TabIndex = 1
        '
        'BtnSit1
        '
        Me.BtnSit1.Image = CType(resources.GetObject("BtnSit1.Image"), System.Drawing.Image)
        Me.BtnSit1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSit1.Location = New System.Drawing.Point(152, 192)
        Me.BtnSit1.Name = "BtnSit1"
        Me.BtnSit1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnSit1.Size = New System.Drawing.Size(232, 40)
        Me.BtnSit1.TabIndex = 12
        Me.BtnSit1.Text = "どこでも『顧客番』ページ表示(&W)"
        Me.BtnSit1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSit1.UseVisualStyleBackColor = True
        '
        'CustomerLabel
        '
        Me.CustomerLabel.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CustomerLabel.ForeColor = System.Drawing.Color.Black
        Me.CustomerLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.White, System.Drawing.Color.PaleGoldenrod)
        Me.CustomerLabel.Location = New System.Drawing.Point(24, 96)
        Me.CustomerLabel.Name = "CustomerLabel"
        Me.CustomerLabel.Size = New System.Drawing.Size(489, 144)
        Me.CustomerLabel.TabIndex = 3
        Me.CustomerLabel.Text = "どこでも『顧客番』とは・・・" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　◇『顧客番』をＵＳＢメモリで、簡単に外部に持ち出せる" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　◇" & _
            "外部で使用した『顧客番』を、いつもの『顧客番』と簡単に同期ができる　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　◇『顧客番』を、デスクトップと ノートやタブレットの両使いができる"
        Me.CustomerLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Left
        Me.CustomerLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Top
        Me.CustomerLabel.WrapMode = GrapeCity.Win.Common.TextWrapMode.AutoSize
        '
        'CustomerSheet
        '
        Me.CustomerSheet.Data = CType(resources.GetObject("XtaDko1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
        Me.CustomerSheet.Location = New System.Drawing.Point(24, 24)
        Me.CustomerSheet.Name = "CustomerSheet"
        Me.CustomerSheet.Size = New System.Drawing.Size(492, 48)
        Me.CustomerSheet.TabIndex = 2
        '
        'XlbExp1
        '
        Me.XlbExp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.XlbExp1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.XlbExp1.ForeColor = System.Drawing.Color.White
        Me.XlbExp1.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Elliptical, GrapeCity.Win.Common.GradientDirection.Downward, System.Drawing.Color.Olive, System.Drawing.Color.Black)
        Me.XlbExp1.Location = New System.Drawing.Point(16, 328)
        Me.XlbExp1.Name = "XlbExp1"
        Me.XlbExp1.Size = New System.Drawing.Size(536, 64)
        Me.XlbExp1.TabIndex = 4
        Me.XlbExp1.Text = "どこでも『顧客番』未体験のユーザ様は、一週間無料でご体験いただけます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【体験利用方法】 サービスコード入力欄で、""?????" & _
            """と入力し、［決定］クリック"
        Me.XlbExp1.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.XlbExp1.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        Me.XlbExp1.WrapMode = GrapeCity.Win.Common.TextWrapMode.AutoSize
        '
        'PnlTop1
        '
        Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
        Me.PnlTop1.Controls.Add(Me.HelpButton)
        Me.PnlTop1.Controls.Add(Me.BtnEsc1)
        Me.PnlTop1.Controls.Add(Me.BtnEnt1)
        Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
        Me.PnlTop1.Name = "PnlTop1"
        Me.PnlTop1.Size = New System.Drawing.Size(568, 56)
        Me.PnlTop1.TabIndex = 43
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
        Me.HelpButton.Location = New System.Drawing.Point(520, 8)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(42, 40)
        Me.HelpButton.TabIndex = 63
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'BtnEsc1
        '
        Me.BtnEsc1.Image = CType(resources.GetObject("BtnEsc1.Image"), System.Drawing.Image)
        Me.BtnEsc1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnEsc1.Location = New System.Drawing.Point(120, 8)
        Me.BtnEsc1.Name = "BtnEsc1"
        Me.BtnEsc1.Padding = New System.Windows.Forms.Padding(4)
        Me.BtnEsc1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEsc1.TabIndex = 46
        Me.BtnEsc1.Text = "取消"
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
        Me.BtnEnt1.Size = New System.Drawing.Size(96, 40)
        Me.BtnEnt1.TabIndex = 45
        Me.BtnEnt1.Text = "決定"
        Me.BtnEnt1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnEnt1.UseVisualStyleBackColor = True
        '
        'BottomLabel
        '
        Me.BottomLabel.BackColor = System.Drawing.Color.MidnightBlue
        Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BottomLabel.ForeColor = System.Drawing.Color.White
        Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.Linear, GrapeCity.Win.Common.GradientDirection.Rightward, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
        Me.BottomLabel.Location = New System.Drawing.Point(0, 408)
        Me.BottomLabel.Name = "BottomLabel"
        Me.BottomLabel.Size = New System.Drawing.Size(568, 24)
        Me.BottomLabel.TabIndex = 0
        Me.BottomLabel.TextHAlign = GrapeCity.Win.Common.TextHAlign.Right
        Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
        '
        'ServiceCodeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(602, 486)
        Me.Controls.Add(Me.MainContainer)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ServiceCodeForm"
        Me.ShowInTaskbar = False
        Me.MainContainer.ResumeLayout(False)
        Me.CustomerPanel.ResumeLayout(False)
        CType(Me.CustomerSheet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTop1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainContainer As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BtnEsc1 As System.Windows.Forms.Button
    Friend WithEvents BtnEnt1 As System.Windows.Forms.Button
    Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents XlbExp1 As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents CustomerPanel As GrapeCity.Win.Containers.GcContainer
    Friend WithEvents CustomerSheet As GrapeCity.Win.ElTabelleSheet.Sheet
    Friend WithEvents CustomerLabel As GrapeCity.Win.Buttons.GcLabel
    Friend WithEvents BtnSit1 As System.Windows.Forms.Button
End Class
