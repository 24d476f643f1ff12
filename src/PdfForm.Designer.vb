<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PdfForm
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PdfForm))
    Me.ContentContainer = New GrapeCity.Win.Containers.GcContainer()
    Me.XtaPdf1 = New GrapeCity.Win.ElTabelleSheet.Sheet()
    Me.PnlTop1 = New System.Windows.Forms.Panel()
    Me.BtnClo1 = New System.Windows.Forms.Button()
    Me.HelpButton = New System.Windows.Forms.Button()
    Me.BottomLabel = New GrapeCity.Win.Buttons.GcLabel()
    Me.ImgLst1 = New System.Windows.Forms.ImageList(Me.components)
    Me.PrnDoc1 = New System.Drawing.Printing.PrintDocument()
    Me.ContentContainer.SuspendLayout()
    CType(Me.XtaPdf1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PnlTop1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ContentContainer
    '
    Me.ContentContainer.Controls.Add(Me.XtaPdf1)
    Me.ContentContainer.Controls.Add(Me.PnlTop1)
    Me.ContentContainer.Controls.Add(Me.BottomLabel)
    Me.ContentContainer.GradientEffect = New GrapeCity.Win.Common.GradientEffect(CType(7, GrapeCity.Win.Common.GradientStyle), GrapeCity.Win.Common.GradientDirection.Center, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)))
    Me.ContentContainer.Location = New System.Drawing.Point(8, 8)
    Me.ContentContainer.Name = "ContentContainer"
    Me.ContentContainer.Size = New System.Drawing.Size(800, 360)
    Me.ContentContainer.TabIndex = 4
    '
    'XtaPdf1
    '
    Me.XtaPdf1.Data = CType(resources.GetObject("XtaPdf1.Data"), GrapeCity.Win.ElTabelleSheet.SheetData)
    Me.XtaPdf1.Location = New System.Drawing.Point(8, 64)
    Me.XtaPdf1.Name = "XtaPdf1"
    Me.XtaPdf1.Size = New System.Drawing.Size(784, 240)
    Me.XtaPdf1.TabIndex = 45
    '
    'PnlTop1
    '
    Me.PnlTop1.BackColor = System.Drawing.Color.Transparent
    Me.PnlTop1.Controls.Add(Me.BtnClo1)
    Me.PnlTop1.Controls.Add(Me.HelpButton)
    Me.PnlTop1.Dock = System.Windows.Forms.DockStyle.Top
    Me.PnlTop1.Location = New System.Drawing.Point(0, 0)
    Me.PnlTop1.Name = "PnlTop1"
    Me.PnlTop1.Size = New System.Drawing.Size(800, 56)
    Me.PnlTop1.TabIndex = 44
    '
    'BtnClo1
    '
    Me.BtnClo1.Image = CType(resources.GetObject("BtnClo1.Image"), System.Drawing.Image)
    Me.BtnClo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtnClo1.Location = New System.Drawing.Point(8, 8)
    Me.BtnClo1.Name = "BtnClo1"
    Me.BtnClo1.Padding = New System.Windows.Forms.Padding(4)
    Me.BtnClo1.Size = New System.Drawing.Size(108, 40)
    Me.BtnClo1.TabIndex = 1
    Me.BtnClo1.Text = "閉じる(&X)"
    Me.BtnClo1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.BtnClo1.UseVisualStyleBackColor = True
    '
    'HelpButton
    '
    Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.HelpButton.Image = CType(resources.GetObject("BtnHlp1.Image"), System.Drawing.Image)
    Me.HelpButton.Location = New System.Drawing.Point(752, 8)
    Me.HelpButton.Name = "HelpButton"
    Me.HelpButton.Size = New System.Drawing.Size(42, 40)
    Me.HelpButton.TabIndex = 82
    Me.HelpButton.UseVisualStyleBackColor = True
    '
    'BottomLabel
    '
    Me.BottomLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.BottomLabel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.BottomLabel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.BottomLabel.ForeColor = System.Drawing.Color.White
    Me.BottomLabel.GradientEffect = New GrapeCity.Win.Common.GradientEffect(GrapeCity.Win.Common.GradientStyle.None, GrapeCity.Win.Common.GradientDirection.Vertical, System.Drawing.Color.LimeGreen, System.Drawing.Color.Black)
    Me.BottomLabel.Location = New System.Drawing.Point(0, 336)
    Me.BottomLabel.Name = "BottomLabel"
    Me.BottomLabel.Size = New System.Drawing.Size(800, 24)
    Me.BottomLabel.TabIndex = 0
    Me.BottomLabel.TextHAlign = CType(3, GrapeCity.Win.Common.TextHAlign)
    Me.BottomLabel.TextVAlign = GrapeCity.Win.Common.TextVAlign.Bottom
    '
    'ImgLst1
    '
    Me.ImgLst1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
    Me.ImgLst1.ImageSize = New System.Drawing.Size(16, 16)
    Me.ImgLst1.TransparentColor = System.Drawing.Color.Transparent
    '
    'PdfForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(834, 399)
    Me.Controls.Add(Me.ContentContainer)
    Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.Name = "PdfForm"
    Me.ShowInTaskbar = False
    Me.ContentContainer.ResumeLayout(False)
    CType(Me.XtaPdf1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PnlTop1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ContentContainer As GrapeCity.Win.Containers.GcContainer
  Friend WithEvents PnlTop1 As System.Windows.Forms.Panel
  Friend WithEvents BtnClo1 As System.Windows.Forms.Button
  Friend WithEvents HelpButton As System.Windows.Forms.Button
  Friend WithEvents BottomLabel As GrapeCity.Win.Buttons.GcLabel
  Friend WithEvents ImgLst1 As System.Windows.Forms.ImageList
  Friend WithEvents PrnDoc1 As System.Drawing.Printing.PrintDocument
  Friend WithEvents XtaPdf1 As GrapeCity.Win.ElTabelleSheet.Sheet
End Class
